Public Module ResourcesMgr
    ''' <summary>
    ''' Returns specified resource object
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetResourceObject(ByVal name As String) As Object
        ' Any lookup failure yields Nothing instead of an exception, so callers must test the
        ' result for Nothing.
        Try
            Return My.Resources.ResourceManager.GetObject(name)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Module
