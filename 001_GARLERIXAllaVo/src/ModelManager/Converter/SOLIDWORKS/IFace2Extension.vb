' Gets a face's material builder from the face's own material values, or, when it has none, from
' its owning feature, which may yield Nothing.
Imports System.Runtime.CompilerServices

Imports SolidWorks.Interop.sldworks

Namespace ModelManager.Converter.SOLIDWORKS
    Module IFace2Extension
        'extracts material of face
        <Extension()>
        Public Function GetMaterialEx(face As IFace2) As MaterialBuilder
            If Not face.HasMaterialPropertyValues Then
                Return IFeatureExtension.GetMaterialEx(CType(face.GetFeature(), IFeature))
            End If
            Return New MaterialBuilder(face.MaterialPropertyValues)
        End Function
    End Module
End Namespace
