' Builds a material builder from a feature's own material property values, returning Nothing when
' it has none; the face extension falls back to it.
Imports System.Runtime.CompilerServices
Imports SolidWorks.Interop.sldworks

Namespace ModelManager.Converter.SOLIDWORKS
    Module IFeatureExtension
        ''' <summary>
        ''' returns materialsBuilder of feature
        ''' </summary>
        ''' <param name="feat">feature</param>
        <Extension()>
        Public Function GetMaterialEx(feat As IFeature) As MaterialBuilder
            If Not feat.HasMaterialPropertyValues() Then
                Return Nothing
            End If
            Return New MaterialBuilder(feat.GetMaterialPropertyValues())
        End Function
    End Module
End Namespace
