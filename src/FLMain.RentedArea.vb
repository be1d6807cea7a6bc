' Handles the rented-area part of the FLMain user control. The save buttons write the rented-area
' flag, the comment and the component text for each room id in m_arrRKVIds. The compare routines
' fill the checkbox, the comment box and the component box from the stored values for the selected
' rooms. When the rooms disagree, or the number of stored rows differs from the room count, they
' show the marker "**MB**" or an indeterminate checkbox. The save path reads that state back:
' CheckKommentarFeld asks before a "**MB**" comment is written, and room assignment is skipped
' while the checkbox is indeterminate. After each save the comment list is reloaded.
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports DRARALIOSecure

Partial Public Class FLMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC


    ''' <summary>
    ''' Saves the rented-area data for each selected room, using the version ID from cmbVersion and
    ''' the current user. The comment decision is made once, before the loop, so the user is asked
    ''' at most once for all rooms.
    ''' </summary>
    Private Sub mietflaeche_speichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMietflaecheSpeichern.Click
        Try
            Dim kommentarcheck As Boolean
            kommentarcheck = CheckKommentarFeld()
            For Each tmp_RKVId As String In m_arrRKVIds
                FMFlaechenLayer.SaveMietflaechen(m_datasource, tmp_RKVId, kommentarcheck, CBFLKommentar.Text, checkMietflaeche(), CInt(cmbVersion.SelectedItem("ID")), DRARALIOSecurityProvider.CurrentUser.ID)
            Next
            ' Indeterminate stands for a mixed or reset state, so nothing is assigned then. Only a
            ' definite checked or unchecked state is pushed to all rooms in one call.
            If chkMietflaeche.CheckState = Windows.Forms.CheckState.Checked OrElse chkMietflaeche.CheckState = Windows.Forms.CheckState.Unchecked Then
                ' An upper bound of Count - 1 gives exactly Count elements. With no ids the array
                ' is empty.
                Dim rkvids(m_arrRKVIds.Count - 1) As String
                m_arrRKVIds.CopyTo(rkvids, 0)
                FMCommon.RaumZuweisenMietflaeche(m_datasource, rkvids, DRARALIOSecurityProvider.CurrentUser.ID, chkMietflaeche.Checked)
            End If

            ' Refilling the list lets a comment that was just saved appear in the drop-down.
            LoadCBLFKommentar()
            ' False here means the user declined to write the "**MB**" comment, so only the rented
            ' area is reported as saved.
            If kommentarcheck = True Then
                MsgBox("Mietfläche und Kommentar wurden erfolgreich gespeichert!", vbInformation, "Flächenmanagement")

            Else
                MsgBox("Mietfläche wurde erfolgreich gespeichert!", vbInformation, "Flächenmanagement")
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Speichern der Mietfläche " & ex.Message, ex)
        End Try

    End Sub
    Private Sub dgvNutz_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNutz.CellClick
        ' Header clicks arrive with RowIndex -1 and have no bound row.
        If e.RowIndex < 0 Then Return
        Dim r As DataRowView = dgvNutz.Rows(e.RowIndex).DataBoundItem
        ' Setting cmbFLNutz afterwards raises its SelectedValueChanged when the value changes,
        ' which calls LoadEbenen with the new id.
        cmbFLNutzKAT.SelectedValue = r.Item("Nutzkatid").ToString
        cmbFLNutz.SelectedValue = r.Item("nutzid").ToString
    End Sub

    Private Sub MietflaecheReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMietflaecheReset.Click
        If MsgBox("Wollen Sie die Daten wirklich zurücksetzen?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
            ' Nothing is written here. The indeterminate state only makes the next rented-area
            ' save skip the room assignment step.
            chkMietflaeche.CheckState = Windows.Forms.CheckState.Indeterminate
        End If
    End Sub
    ''' <summary>
    ''' Writes the component text, its extra record and the rented-area data for each room, then
    ''' publishes once for VersionID. The component calls use VersionID, while SaveMietflaechen
    ''' reads its version from cmbVersion. No room assignment from the checkbox happens on this
    ''' path.
    ''' </summary>
    Private Sub SaveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllesSpeichern.Click
        Try
            Dim kommentarcheck As Boolean
            kommentarcheck = CheckKommentarFeld()
            For Each tmp_RKVId As String In m_arrRKVIds
                FMFlaechenLayer.SaveBauteil(m_datasource, tmp_RKVId, tbBauteilSave.Text)
                FMFlaechenLayer.SaveBauteilZusatz(m_datasource, tmp_RKVId, VersionID, tbBauteilSave.Text, DRARALIOSecurityProvider.CurrentUser.ID)
                FMFlaechenLayer.SaveMietflaechen(m_datasource, tmp_RKVId, kommentarcheck, CBFLKommentar.Text, checkMietflaeche(), CInt(cmbVersion.SelectedItem("ID")), DRARALIOSecurityProvider.CurrentUser.ID)
            Next
            ' Publishing runs once after all rooms are written, not per room.
            m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")
            tbBauteil.Text = tbBauteilSave.Text
            LoadCBLFKommentar()
            MsgBox("Alle Daten wurden erfolgreich gespeichert!", vbInformation, "Bauteilzuweisung...")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub
    ' Methode um zu überprüfen ob man den Kommentartext überschreibt
    Public Function CheckKommentarFeld() As Boolean
        ' "**MB**" is the marker the compare routines show when the selected rooms hold different
        ' comments. Any other text, including empty, counts as consent. The result is False only
        ' when the marker is showing and the user answers No.
        If CBFLKommentar.Text = "**MB**" Then
            If MsgBox("Wollen Sie das Kommentarfeld für die selektieren Räume überschreiben? (**MB**)", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function
    Public Function LoadCBLFKommentar()
        Try
            Dim dt As DataTable
            Dim dr As DataRow
            ' Clearing first makes each call replace the list instead of appending to it.
            CBFLKommentar.Items.Clear()


            dt = FMFlaechenLayer.LoadCBLFKommentar(m_datasource)
            For Each dr In dt.Rows
                CBFLKommentar.Items.Add(dr("VERMIETET_KOMMENTAR"))
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Shows one component text for the selected rooms. It is empty when no rows exist, "**MB**"
    ''' when the row count differs from the room count or two non-empty texts differ, and otherwise
    ''' the shared text. Here m_RKVIds is a comma-separated string, split into a list for the query.
    ''' </summary>
    Sub compare_Bauteil(ByVal tselectedrooms As Integer)

        Dim lstIds As List(Of String) = New List(Of String)
        lstIds.AddRange(m_RKVIds.Split(","c))
        Dim tblBauteil As DataTable = FMFlaechenLayer.GetBauteil(m_datasource, lstIds, VersionID)

        If tblBauteil.Rows.Count = 0 AndAlso tselectedrooms >= 1 Then
            tbBauteil.Text = ""
            Return
        ElseIf tblBauteil.Rows.Count <> tselectedrooms Then
            tbBauteil.Text = "**MB**"
            Return
        End If

        ' The reference is the first row's text, even when that text is null. A null reference
        ' reads as "" and so differs from any non-empty text. Example: rows null and "A" give
        ' "**MB**"; rows "A", null and "A" give "A".
        Dim blt As Object = tblBauteil.Rows(0)("BTTEXT")

        For Each drbauteil As DataRow In tblBauteil.Rows
            ' Null and empty texts are skipped, so they neither break a match nor set the box.
            If (Not IsDBNull(drbauteil("BTTEXT"))) And (drbauteil("BTTEXT").ToString() <> "") Then
                If blt.ToString <> drbauteil("BTTEXT") Then
                    tbBauteil.Text = "**MB**"
                    Return

                Else
                    tbBauteil.Text = drbauteil("BTTEXT")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Follows the same pattern for the rented-area comment, with m_RKVIds passed unsplit. A single
    ''' room without a stored row clears the box instead of showing the marker. Example: 1 room and
    ''' 0 rows gives ""; 3 rooms and 2 rows give "**MB**".
    ''' </summary>
    Sub compare_Kommentar(ByVal tselectedrooms As Integer)
        Dim tblKommen As DataTable = FMFlaechenLayer.GetVermietetKommentar(m_datasource, m_RKVIds, VersionID)

        If tblKommen.Rows.Count = 0 AndAlso tselectedrooms > 1 Then
            CBFLKommentar.Text = ""
            Return
        ElseIf tblKommen.Rows.Count <> tselectedrooms AndAlso tselectedrooms = 1 Then
            CBFLKommentar.Text = ""

            Return
        ElseIf tblKommen.Rows.Count <> tselectedrooms AndAlso tselectedrooms > 1 Then
            CBFLKommentar.Text = "**MB**"
            Return

        End If

        If tblKommen.Rows.Count > 0 Then
            If tselectedrooms = tblKommen.Rows.Count Then
                Dim lstText As List(Of String) = New List(Of String)
                ' The first non-null comment is the reference, wherever it stands.
                Dim withText As DataRow() = tblKommen.Select("VERMIETET_KOMMENTAR IS NOT NULL")
                Dim rwkommen As DataRow = If(withText.Length > 0, withText(0), tblKommen.Rows(0))
                If Not IsDBNull(rwkommen("VERMIETET_KOMMENTAR")) Then
                    lstText.Add(rwkommen("VERMIETET_KOMMENTAR"))
                    CBFLKommentar.Text = rwkommen("VERMIETET_KOMMENTAR")
                    ' Null comments are ignored. So "x", null and "x" show "x", while "x" and "y"
                    ' show "**MB**". If every comment is null, the box keeps its previous text.
                    For Each rwk As DataRow In tblKommen.Rows
                        If Not IsDBNull(rwk("VERMIETET_KOMMENTAR")) Then
                            If Not lstText.Contains(rwk("VERMIETET_KOMMENTAR")) Then
                                CBFLKommentar.Text = "**MB**"
                                Return
                            End If
                        End If
                    Next
                End If
            Else
                CBFLKommentar.Text = "**MB**"
                Return
            End If
        Else
            CBFLKommentar.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' Sets the checkbox from VERMIETET, which is stored as the name of a CheckState member. Any
    ''' mismatch between the row count and the room count gives Indeterminate.
    ''' </summary>
    Sub compare_mietflaeche(ByVal tselectedrooms As Integer)

        Dim tbl As DataTable = FMFlaechenLayer.GetVermietetcheck(m_datasource, m_RKVIds, VersionID)

        If tbl.Rows.Count = 0 AndAlso tselectedrooms > 1 Then
            chkMietflaeche.CheckState = Windows.Forms.CheckState.Indeterminate
            Return
        ElseIf tbl.Rows.Count <> tselectedrooms AndAlso tselectedrooms = 1 Then
            chkMietflaeche.CheckState = Windows.Forms.CheckState.Indeterminate
            Return
        ElseIf tbl.Rows.Count <> tselectedrooms AndAlso tselectedrooms > 1 Then
            chkMietflaeche.CheckState = Windows.Forms.CheckState.Indeterminate
            Return
        End If


        ' This needs at least one row. With zero rooms and no rows none of the checks above
        ' return, and Rows(0) throws.
        ' A null VERMIETET reads as "", which matches no case below.
        Dim tmpValue As String = tbl.Rows(0)("VERMIETET").ToString
        Dim tmpDifferent As Boolean = False
        ' The first row that differs sets Indeterminate and ends the scan. Otherwise the shared
        ' name maps to the state of the same name.
        For Each dr As DataRow In tbl.Rows
            If dr("VERMIETET").ToString <> tmpValue Then
                chkMietflaeche.CheckState = Windows.Forms.CheckState.Indeterminate
                tmpDifferent = True
                Exit For
            End If
        Next

        If tmpDifferent = False Then
            Select Case tmpValue
                Case "Unchecked"
                    chkMietflaeche.CheckState = Windows.Forms.CheckState.Unchecked
                    Return
                Case "Checked"
                    chkMietflaeche.CheckState = Windows.Forms.CheckState.Checked
                    Return
                Case "Indeterminate"
                    chkMietflaeche.CheckState = Windows.Forms.CheckState.Indeterminate
                    Return
            End Select
        End If

    End Sub


    Private Sub cmbFLNutz_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFLNutz.SelectedValueChanged

        ' The selected value is converted with CInt before LoadEbenen receives it.
        LoadEbenen(CInt(cmbFLNutz.SelectedValue))

    End Sub

    Private Sub cmdVersionsvergleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersionsvergleich.Click
        Try
            ' The comparison opens only when m_LiegId is set. It receives the selected version and
            ' the current user's name, and is shown modally.
            If Not m_LiegId = String.Empty Then
                Dim frmVersionsvergleich As TORTERIO.BLL.Versionsvergleich
                frmVersionsvergleich = New TORTERIO.BLL.Versionsvergleich(m_datasource, m_LiegId, cmbVersion.SelectedValue, DRARALIOSecurityProvider.CurrentUser.Name, "FMVersion", 3)
                frmVersionsvergleich.ShowDialog()
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Versionsvergleich-Bericht " + ex.Message, ex)
        End Try
    End Sub

    Private Sub cmbVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVersion.SelectedIndexChanged

    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on explicit disposal; the base Dispose runs in both
        ' cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
