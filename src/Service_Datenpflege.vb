' Mirrors eight maintenance-task flags of a clsMBCSServiceItem in checkboxes: LoadSelectedItemData
' copies the flags into the boxes, SaveSelectedItemData writes them back, and ClearData unchecks
' every box. After loading or clearing, CheckEnabled makes the four Datenpflege sub-options usable
' only while the main Datenpflege box is checked. The CheckedChanged handler keeps this in step
' when the main box is toggled.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Service_Datenpflege

#Region "public Methods"

    Public Sub ClearData()

        chkDoWork_UpdateTableVersion.Checked = False
        chkDoWork_UpdateRefLists.Checked = False
        chkDoWork_Datenpflege.Checked = False
        chkDoWork_Datenpflege_BatBase.Checked = False
        chkDoWork_Datenpflege_BirdBase.Checked = False
        chkDoWork_Datenpflege_Indizes.Checked = False
        chkDoWork_Datenpflege_ReduceTransactionProtokoll.Checked = False
        chkDoWork_Calc_Raster.Checked = False

        ' CheckedChanged fires only when a value actually changes, so CheckEnabled is called here
        ' to refresh the enabled states in every case.
        CheckEnabled()

    End Sub

    Public Sub LoadSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        chkDoWork_UpdateTableVersion.Checked = oLoadedItem.DoWork_UpdateTableVersion
        chkDoWork_UpdateRefLists.Checked = oLoadedItem.DoWork_UpdateRefLists
        chkDoWork_Datenpflege.Checked = oLoadedItem.DoWork_Datenpflege
        chkDoWork_Datenpflege_BatBase.Checked = oLoadedItem.DoWork_Datenpflege_BatBase
        chkDoWork_Datenpflege_BirdBase.Checked = oLoadedItem.DoWork_Datenpflege_BirdBase
        chkDoWork_Datenpflege_Indizes.Checked = oLoadedItem.DoWork_Datenpflege_Indizes
        chkDoWork_Datenpflege_ReduceTransactionProtokoll.Checked = oLoadedItem.DoWork_Datenpflege_ReduceTransactionProtokoll
        chkDoWork_Calc_Raster.Checked = oLoadedItem.DoWork_Calc_Raster

        CheckEnabled()

    End Sub

    ''' <summary>
    ''' Sub-option flags are saved as their boxes show even while those boxes are disabled, so
    ''' unchecking the main Datenpflege box does not reset them.
    ''' </summary>
    Public Sub SaveSelectedItemData(ByVal oLoadedItem As clsMBCSServiceItem)

        oLoadedItem.DoWork_Datenpflege = chkDoWork_Datenpflege.Checked

        oLoadedItem.DoWork_UpdateRefLists = chkDoWork_UpdateRefLists.Checked

        oLoadedItem.DoWork_UpdateTableVersion = chkDoWork_UpdateTableVersion.Checked

        oLoadedItem.DoWork_Datenpflege_BatBase = chkDoWork_Datenpflege_BatBase.Checked

        oLoadedItem.DoWork_Datenpflege_BirdBase = chkDoWork_Datenpflege_BirdBase.Checked

        oLoadedItem.DoWork_Datenpflege_Indizes = chkDoWork_Datenpflege_Indizes.Checked
        oLoadedItem.DoWork_Datenpflege_ReduceTransactionProtokoll = chkDoWork_Datenpflege_ReduceTransactionProtokoll.Checked

        oLoadedItem.DoWork_Calc_Raster = chkDoWork_Calc_Raster.Checked

    End Sub

#End Region

#Region "private Methods"

    ''' <summary>
    ''' Only Enabled is changed and Checked is left alone, so disabled sub-options keep their
    ''' values.
    ''' </summary>
    Private Sub CheckEnabled()

        chkDoWork_Datenpflege_ReduceTransactionProtokoll.Enabled = chkDoWork_Datenpflege.Checked
        chkDoWork_Datenpflege_BatBase.Enabled = chkDoWork_Datenpflege.Checked
        chkDoWork_Datenpflege_BirdBase.Enabled = chkDoWork_Datenpflege.Checked
        chkDoWork_Datenpflege_Indizes.Enabled = chkDoWork_Datenpflege.Checked

    End Sub

#End Region

#Region "Events Handler"

    Private Sub chkDoWork_Datenpflege_CheckedChanged(sender As Object, e As EventArgs) Handles chkDoWork_Datenpflege.CheckedChanged

        CheckEnabled()

    End Sub

#End Region

End Class
