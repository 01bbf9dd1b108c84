' Declares an extension that turns a double array into a MaterialBuilder.
Imports System.Runtime.CompilerServices

Namespace ModelManager.Converter.SOLIDWORKS
    Module MaterialUtility

        <Extension()>
        Function SWMaterialToMaterialBuilder(values As Double()) As MaterialBuilder

        End Function

    End Module
End Namespace
