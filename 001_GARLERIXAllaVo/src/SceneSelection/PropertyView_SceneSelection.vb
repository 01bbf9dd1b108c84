' Property-view variable that holds one SceneSelectionItem, along with the event arguments used
' while a selection is checked and changed. On_SelectionChecking lets an optional validation
' delegate, and then SelectionChecking handlers, set Cancel. On_SelectionChanged lets
' SelectionChanged handlers cancel before Item takes the new item. The variable creates its own
' grid cell, stores itself as that cell's Value, and shows its item's ToString text.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports GARLERIX.NetTools

Namespace SceneSelection
  Public Class PropertyViewVariable_SceneSelection
    Inherits NetTools.PropertyViewVariable

    Private m_item As SceneSelectionItem = Nothing
    ''' <summary>
    ''' Kept as passed in; Nothing is stored when no filter is given.
    ''' </summary>
    Private m_selectionTypeFilter As SelectionType_e()

    Private m_OnSelectionColor As Color = SystemColors.Highlight

    ' Events ============================================================================================     

    Public Event SelectionChecking(sender As PropertyViewVariable_SceneSelection, e As SceneSelectionLabelEventArgs)
    Public Event SelectionChanged(sender As PropertyViewVariable_SceneSelection, e As SceneSelectionLabelEventArgs)


    ' Delegate to initialize ============================================================================
    Public Delegate Function ValidateLinkerDelegate(ByVal sender As PropertyViewVariable_SceneSelection, ByVal item As SceneSelectionItem) As Boolean
    ''' <summary>
    ''' Optional validator; while it is Nothing, checks pass and Cancel is left as it was.
    ''' </summary>
    Dim m_ValidateLinkerDelegate As ValidateLinkerDelegate = Nothing

    ''' <summary>
    ''' CTOR
    ''' </summary>
    Public Sub New(StrName As String, Optional SelectionTypeFilter() As SelectionType_e = Nothing,
                   Optional Item As SceneSelectionItem = Nothing, Optional StrDescription As String = "")
      m_Name = StrName
      m_Description = StrDescription
      m_selectionTypeFilter = SelectionTypeFilter
      m_item = Item
    End Sub

    ' Events ============================================================================================     

    Friend Overridable Sub On_SelectionChanged(ByVal se As SceneSelectionLabelEventArgs)
      RaiseEvent SelectionChanged(Me, se)
      ' Handlers see the new item in se.Item before it is applied and can veto it by setting
      ' Cancel.
      If (se.Cancel = False) Then
        Me.Item = se.Item
      End If

      Return
    End Sub

    Friend Overridable Sub On_SelectionChecking(ByVal se As SceneSelectionLabelEventArgs)
      If (Not m_ValidateLinkerDelegate Is Nothing) Then
        ' The validator's result sets Cancel, e.g. a False result gives Cancel = True.
        se.Cancel = Not m_ValidateLinkerDelegate.Invoke(Me,
                                                        se.Item)
      End If

      ' Raised after the validator, so handlers see its verdict and can still change Cancel.
      RaiseEvent SelectionChecking(Me, se)

      Return
    End Sub

    ' Check validy of item selection ==============================================================

    Public Sub SetValidateLinkerDelegate(ByVal ValidateFunction As ValidateLinkerDelegate)
      m_ValidateLinkerDelegate = ValidateFunction
      Return
    End Sub

    Friend Function CallValidateLinkerDelegateDelegate(ByVal item As SceneSelectionItem) As Boolean
      Try
        If (Not m_ValidateLinkerDelegate Is Nothing) Then
          Return m_ValidateLinkerDelegate.Invoke(Me,
                                                 item)
        End If
      Catch ex As Exception
      End Try

      ' Reached with no validator or when it throws, so both count as valid.
      Return True
    End Function

    ' ===========================================================================================================

    Public Property Item() As SceneSelectionItem
      Get
        Return Me.m_item
      End Get

      Set(ByVal value As SceneSelectionItem)
        Me.m_item = value
        Return
      End Set
    End Property

    Public Property SWLinkerTypeFilter() As SelectionType_e()
      Get
        Return Me.m_selectionTypeFilter
      End Get
      Set(ByVal value As SelectionType_e())
        Try
          Me.m_selectionTypeFilter = value
        Catch ex As Exception
          Me.m_selectionTypeFilter = Nothing
        End Try
      End Set
    End Property

    Public Property OnSelectionColor As Color
      Get
        Return m_OnSelectionColor
      End Get
      Set(value As Color)
        m_OnSelectionColor = value
      End Set
    End Property

    Public Overrides Function GetImage(UIIS As NetToolsMgr.UIImageSizeToUse_e, CheckDefault As Boolean) As Image
      Return MyBase.GetImage(UIIS, CheckDefault)
    End Function

    Public Overrides Function TrySetValue(ByVal valobj As Object) As Boolean
      Try
        ' Nothing clears the item and counts as success.
        If (valobj Is Nothing) Then
          Me.m_item = CType(valobj,
                            SceneSelectionItem)
          Return True
        End If
        Dim lItem As SceneSelectionItem = TryCast(valobj,
                                                  SceneSelectionItem)
        If (Not lItem Is Nothing) Then
          Me.m_item = lItem
          Return True
        End If
      Catch ex As Exception
        Return False
      End Try

      ' Any other type is rejected and the current item is left as it was.
      Return False

    End Function
    Public Overrides ReadOnly Property VariableType() As String
      Get
        Return "SWLINKER"
      End Get
    End Property
    Public Overrides ReadOnly Property Value() As Object
      Get
        Return Me.Item
      End Get
    End Property

    Public Overrides ReadOnly Property DisplayValue() As String
      Get
        Try
          ' No item, or a ToString that throws, shows as empty text.
          If (m_item Is Nothing) Then
            Return ""
          Else
            Return m_item.ToString()
          End If
        Catch ex As Exception
          Return ""
        End Try
      End Get
    End Property

    Public Overrides Function CreatePropertyViewValueCell() As PropertyViewValueCell
      Try
        Dim PVSWLCell As PropertyViewSceneSelectionCell = New PropertyViewSceneSelectionCell()
        ' The cell's Value is this variable, which Paint and InitializeEditingControl cast back.
        PVSWLCell.Value = Me
        Return PVSWLCell
      Catch ex As Exception
        Return Nothing
      End Try
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try

        ' The delegate reference is dropped so the validator's target is no longer held; the
        ' Finally still runs the base Dispose after the early Return.
        m_ValidateLinkerDelegate = Nothing
        Return
      Catch ex As Exception
      Finally
        MyBase.Dispose(disposing)
      End Try

      Return
    End Sub

  End Class

  ''' <summary>
  ''' Shared by checking and change events; handlers write Cancel to veto.
  ''' </summary>
  Public Class SceneSelectionLabelEventArgs
    Inherits EventArgs

    Public Cancel As Boolean = False
    ''' <summary>
    ''' Set by the constructor, True unless the caller passes False.
    ''' </summary>
    Public OnSelection As Boolean
    Public Item As SceneSelectionItem

    ''' <summary>
    ''' CTOR 
    ''' </summary>
    Public Sub New(item As SceneSelectionItem, Optional ByVal OnSel As Boolean = True)
      Me.Item = item
      OnSelection = OnSel
    End Sub
  End Class


End Namespace
