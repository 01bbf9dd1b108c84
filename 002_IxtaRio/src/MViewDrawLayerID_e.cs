namespace IxtaRio
{
    /// <summary>
    /// Drawing layers IDs
    /// </summary>
    public enum MViewDrawLayerID_e
    {
        /// <summary>
        /// Draw on the screen
        /// </summary>
        MVDraw_LAYER0,
    
        /// <summary>
        /// Draw in the Depth but first plan
        /// </summary>
        MVDraw_LAYER1,
    
        /// <summary>
        /// Draw in the Depth but second plan
        /// </summary>
        MVDraw_LAYER2,
    }
}
