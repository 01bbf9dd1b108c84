' Connects to the SWOOD add-in and exports its materials to a fixed XML file, reporting any
' exception in a message box.
Imports GARLERIX.SWOOD.Interop.API

Module Main
  Sub Main()
    ExportMaterials()
  End Sub

  Sub ExportMaterials()
    Try
      Dim path As String = "Z:\temp\Material.XML"

      '' Initialisierung der SWOOD API
      Dim swoodAPI As ISWOODAddIn = New CSWOODAPIMgr().ConnectAddIn(Nothing)

      '' Materialen exportieren
      If Not swoodAPI Is Nothing Then
        ' When no add-in is returned, nothing is exported and no message is shown.
        swoodAPI.MaterialsExport(path)
      End If

    Catch ex As System.Exception
      MsgBox("Main" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "SWOOD")
    End Try
  End Sub

End Module
