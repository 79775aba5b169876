' Maps five maintenance flags that belong to the whole service item collection, not to a single
' item, onto checkboxes. LoadSelectedItemData copies the collection's Common_ flags into the
' boxes, and SaveSelectedItemData writes the box states back. ClearData unchecks every box.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Service_Datenpflege_Common

#Region "Public Events"
    Public Event CheckConnection()
#End Region
#Region "Public Methods"
    Public Sub ClearData()
        Me.chkDoWork_Datenpflege.Checked = False
        Me.chkDoWork_Datenpflege_Indizes.Checked = False
        Me.chkDoWork_UpdateRefLists.Checked = False
        Me.chkDoWork_UpdateTableVersion.Checked = False
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Checked = False
    End Sub
    ''' <summary>
    ''' Each checkbox takes the value of the collection flag with the matching name, so the boxes
    ''' show the stored settings.
    ''' </summary>
    Public Sub LoadSelectedItemData(ByVal oLoadedItems As clsMBCSServiceItems)
        Me.chkDoWork_Datenpflege.Checked = oLoadedItems.Common_Datenpflege
        Me.chkDoWork_Datenpflege_Indizes.Checked = oLoadedItems.Common_Datenpflege_Indizes
        Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Checked = oLoadedItems.Common_Datenpflege_ReduceTransactionProtokoll
        Me.chkDoWork_UpdateRefLists.Checked = oLoadedItems.Common_UpdateRefLists
        Me.chkDoWork_UpdateTableVersion.Checked = oLoadedItems.Common_UpdateTableVersion
    End Sub
    ''' <summary>
    ''' Overwrites all five flags from the current box states, with no check whether anything
    ''' changed.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItems As clsMBCSServiceItems)
        oLoadedItems.Common_Datenpflege = Me.chkDoWork_Datenpflege.Checked
        oLoadedItems.Common_Datenpflege_Indizes = Me.chkDoWork_Datenpflege_Indizes.Checked
        oLoadedItems.Common_Datenpflege_ReduceTransactionProtokoll = Me.chkDoWork_Datenpflege_ReduceTransactionProtokoll.Checked
        oLoadedItems.Common_UpdateRefLists = Me.chkDoWork_UpdateRefLists.Checked
        oLoadedItems.Common_UpdateTableVersion = Me.chkDoWork_UpdateTableVersion.Checked
    End Sub
#End Region
End Class
