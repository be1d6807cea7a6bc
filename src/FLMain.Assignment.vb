' Drives a plugin panel that assigns area-usage entries to the rooms selected in the current graph
' document, per version and area norm, and opens report windows for the affected floors. Document
' changes rebuild the security state and the version combo. Selection changes collect the selected
' room objects' RKV ids into m_RKVIds, a quoted list for SQL, and into m_arrRKVIds, the raw ids
' used for writes, then query and show the current assignment. The assign and remove buttons write
' through the BLL for every collected id and republish data through m_DataProvider. m_EnableEvents
' is cleared while combos are rebound and set again afterwards.
Imports TORTERIO
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL.Common
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports Microsoft.Reporting.WinForms
Imports TORTERIO.BLL.DRARALIO

Partial Public Class FLMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC


#Region "Properties"
    ''' <summary>
    ''' Yields -1 when the version combo has no usable selection; the placeholder row built in
    ''' FillVersCombo also carries ID -1, so both cases read as "no version" in
    ''' SelectedGraphElementsChanged.
    ''' </summary>
    Public ReadOnly Property VersionID() As Integer
        Get
            If Not Me.cmbVersion.SelectedValue Is Nothing AndAlso Not IsDBNull(Me.cmbVersion.SelectedValue) Then
                Return CInt(Me.cmbVersion.SelectedValue)
            Else
                Return -1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads the BESTAND column of the bound DataRowView, so the combo must be bound to a table
    ''' with that column; both tables bound in FillVersCombo have one.
    ''' </summary>
    Public ReadOnly Property VersionBestand() As Boolean
        Get
            If Not Me.cmbVersion.SelectedValue Is Nothing AndAlso Not IsDBNull(Me.cmbVersion.SelectedValue) Then
                Return CBool(DirectCast(Me.cmbVersion.SelectedItem, System.Data.DataRowView)("BESTAND"))
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' The selected version's type picks the policy: a Bestand version uses m_SecPolicyBest, any
    ''' other uses m_SecPolicyPlan. For example, Bestand selected, Bestand write True and plan write
    ''' False gives True.
    ''' </summary>
    Public ReadOnly Property AllowWrite() As Boolean
        Get
            Return (m_SecPolicyBest.AllowWrite And VersionBestand) Or (m_SecPolicyPlan.AllowWrite And Not VersionBestand)
        End Get
    End Property
    ''' <summary>
    ''' Same split as AllowWrite, except that the Bestand case reads m_SecPolicy.
    ''' </summary>
    Public ReadOnly Property AllowRead() As Boolean
        Get
            Return (m_SecPolicy.AllowRead And VersionBestand) Or (m_SecPolicyPlan.AllowRead And Not VersionBestand)
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Binds all norms and selects the first row whose defaultNorm is True; rows with DBNull in
    ''' that column are skipped, and if no row is flagged the combo keeps the selection the binding
    ''' produced.
    ''' </summary>
    Private Sub FillNormData()
        Dim dt As DataTable = TORTERIO.BLL.FMFlaechenLayer.GetNormen(m_datasource)
        cmbNorm.DisplayMember = "FLNORM_TEXT"
        cmbNorm.ValueMember = "FLNORM_ID"
        cmbNorm.DataSource = dt
        For Each row As DataRow In dt.Rows
            If Not IsDBNull(row.Item("defaultNorm")) AndAlso CBool(row.Item("defaultNorm")) = True Then
                cmbNorm.SelectedValue = row.Item("FLNORM_ID")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the versions for the first RKV id taken from the selected rooms, restores a previous
    ''' choice, and otherwise binds a single placeholder row; m_EnableEvents stays False for the
    ''' whole rebuild.
    ''' </summary>
    Private Sub FillVersCombo()
        Dim useActual As Boolean = True
        m_EnableEvents = False
        Dim rkvids As String()
        rkvids = TORTERIO.BLL.Common.ObjectKeyProvider.GetLiegIds_FromROOMs_Arr
        If Not rkvids Is Nothing AndAlso rkvids.Length > 0 AndAlso rkvids(0) <> String.Empty Then


            ' Only the first id is used, so a selection spanning several RKV ids gets the version
            ' list of the first one.
            Dim dt As DataTable = TORTERIO.BLL.FMVersionLayer.GetVersionsByBerIdAndRKVId(m_datasource, 3, rkvids(0), False)
            If (Not dt Is Nothing) AndAlso dt.Rows.Count > 0 Then
                ' Computed display column: NAME "Plan A" with Bestand True shows "Plan A
                ' (Bestand)", with False just "Plan A".
                dt.Columns.Add("Display", GetType(String), "NAME + iif(Bestand,' (Bestand)','')")
                Me.cmbVersion.DataSource = Nothing 'Fix für Mono Bug
                Me.cmbVersion.ValueMember = "ID"
                Me.cmbVersion.DisplayMember = "Display"
                Me.cmbVersion.DataSource = dt

                'Auswählen der zuletzt ausgewählten Version
                If m_SecPolicyPlan.AllowRead Then
                    ' Any failure while restoring the saved version is ignored and leaves the
                    ' selection the binding produced.
                    Try
                        Me.cmbVersion.SelectedValue = My.Settings.FVersion
                    Catch ex As Exception
                    End Try

                    ' Empty text means the saved value matched no row; fall back to the existing
                    ' Bestand version reported for this RKV id, if there is one.
                    If cmbVersion.Text = String.Empty Then
                        Dim exitsVersDt As DataTable = TORTERIO.BLL.FMVersionLayer.ExitsBestandversionByRKVID(m_datasource, 3, rkvids(0))
                        If exitsVersDt.Rows.Count > 0 Then
                            cmbVersion.SelectedValue = exitsVersDt.Rows(0).Item("id")
                        End If
                    End If
                Else
                    ' Without plan read rights the first row flagged BESTAND is selected instead
                    ' of the saved version.
                    For Each drVers As DataRow In dt.Rows
                        If drVers.Item("BESTAND") = True Then
                            cmbVersion.SelectedValue = drVers.Item("ID")
                            Exit For
                        End If
                    Next
                End If

                ' On the first load the Bestand version overrides whatever was restored above; the
                ' flag is cleared only when such a row is found, so later calls keep the user's
                ' choice.
                If m_LoadBestandsVersionFirstLoad Then
                    For Each drVers As DataRow In dt.Rows
                        If drVers.Item("BESTAND") = True Then
                            cmbVersion.SelectedValue = drVers.Item("ID")
                            m_LoadBestandsVersionFirstLoad = False
                            Exit For
                        End If
                    Next
                End If


                ' Users without plan read rights cannot switch away from the version chosen above.
                Me.cmbVersion.Enabled = m_SecPolicyPlan.AllowRead
                useActual = False
            End If
        End If
        ' Fallback when there are no RKV ids or no versions: the row has ID -1 and BESTAND False,
        ' so VersionID returns -1 and AllowRead/AllowWrite fall to the plan policy.
        If useActual Then
            Dim versdt As New DataTable("FM")
            versdt.Columns.Add("ID", GetType(Int32))
            versdt.Columns.Add("NAME", GetType(String))
            versdt.Columns.Add("BESTAND", GetType(Boolean))
            Dim versdr As DataRow = versdt.NewRow
            versdr.Item("ID") = -1
            versdr.Item("NAME") = "keine Version vorhanden!"
            versdr.Item("BESTAND") = False
            versdt.Rows.Add(versdr)
            Me.cmbVersion.DataSource = Nothing 'Fix für Mono Bug
            Me.cmbVersion.ValueMember = "ID"
            Me.cmbVersion.DisplayMember = "NAME"
            Me.cmbVersion.DataSource = versdt
            Me.cmbVersion.Enabled = False
        End If
        m_EnableEvents = True
    End Sub

    ''' <summary>
    ''' Order matters: rights are checked first, FillVersCombo then sets the selection that
    ''' VersionID reads, and only then is data published for that version.
    ''' </summary>
    Public Overrides Sub XMLDocChanged(CurrXMLDoc As XMLDocument.XMLDoc)
        'Security
        CheckRights()

        'Version
        FillVersCombo()


        'Datenübergeben -> ACHTUNG VersionId wir aus den Rechten bestimmt
        m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")

        UpdateReportWindows()
    End Sub

    ''' <summary>
    ''' Resets the assignment fields and, if a version is selected, gathers the selected room
    ''' objects and shows their combined assignment; the early return for no version leaves
    ''' m_EnableEvents and the panels untouched.
    ''' </summary>
    Public Overrides Sub SelectedGraphElementsChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList)
        cmdNutz.Tag = Nothing
        chkMietflaeche.CheckState = CheckState.Indeterminate
        CBFLKommentar.Text = ""

        tbBauteil.Text = "" 'T_FM_ZUWEISUNG.BAUTEIL
        tbBauteilSave.Text = "" 'T_FM_ZUWEISUNG.BAUTEIL

        If VersionID = -1 Then
            txtDatum.Text = NOFLNutzVers
            txtFLNutz.Text = NOFLNutzVers
            Return
        End If

        'Geschossebenen Photo -> NormalRaum
        Dim FOList As ArrayList = ObjectKeyProvider.GetFromSelectionByGewerkId(ObjectKeyProvider.GewerkIds.RoomEbene)

        ' m_arrRKVIds stays Nothing when nothing is selected, and the assign and remove handlers
        ' pass it on in that state.
        m_arrRKVIds = Nothing
        m_EnableEvents = False
        If Not FOList Is Nothing AndAlso FOList.Count > 0 Then
            lblNotSelected.Visible = False
            panFL.Visible = True

            ' Builds a quoted, comma-separated id list with single quotes doubled; ids A and O'B
            ' become 'A','O''B' after the trailing comma is trimmed.
            Dim RKVId As String = "" 'Liste der relevanten RKVIds (für SQL)
            m_arrRKVIds = New ArrayList
            For Each obj As ISHGBase In FOList
                Dim tmpRKVID As String = obj.RKVId
                RKVId &= "'" & tmpRKVID.Replace("'", "''") & "',"

                'ArrayList für Updates
                m_arrRKVIds.Add(obj.RKVId)

            Next

            RKVId = RKVId.TrimEnd(","c)
            m_RKVIds = RKVId

            'Hole Flächennutzung
            Try
                If Me.AllowRead Then
                    Me.cmdNutz.Tag = RKVId

                    ' The connection is closed either after the queries below or in the Catch
                    ' block.
                    m_datasource.OpenConnection()

                    ' The SQL template's placeholders are replaced as text: version id, a filter
                    ' limited to the selected RKV ids, and the norm id.
                    Dim sql As String = TORTERIO.BLL.FMFlaechenLayer.GetSQLPublishAllInfo()
                    sql = sql.Replace("@versid", VersionID)
                    sql = sql.Replace("@filter", " T_FM_BELEGFLAECHE.RKV_ID in (" & RKVId & ")")
                    sql = sql.Replace("@flnorm", cmbNorm.SelectedValue)
                    Dim dtFl As DataTable = m_datasource.RunQuery(sql)

                    ' The rows for the selection are handed to the data provider.
                    m_DataProvider.PublishData(dtFl.Select)

                    ' One row per selected room that has a record for this version and norm; the
                    ' branches below compare the row count with the selection size.
                    Dim dt As DataTable = TORTERIO.BLL.FMFlaechenLayer.GetFLRoomList(m_datasource, m_RKVIds, VersionID, cmbNorm.SelectedValue)

                    'clear Bauteil
                    tbBauteilSave.Text = ""

                    compare_Bauteil(FOList.Count)
                    compare_Kommentar(FOList.Count)
                    compare_mietflaeche(FOList.Count)

                    ' Examples: 3 rooms with 0 rows show "no usage"; 1 room whose row count is not
                    ' 1 shows "no usage"; 3 rooms with 2 rows show "varies"; otherwise every room
                    ' has a row and the usage texts are compared.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 0 AndAlso FOList.Count > 1 Then
                        txtFLNutz.Text = NOFLNutz
                        txtDatum.Text = NOFLDate
                    ElseIf dt IsNot Nothing AndAlso dt.Rows.Count <> FOList.Count AndAlso FOList.Count = 1 Then
                        txtFLNutz.Text = NOFLNutz
                        txtDatum.Text = NOFLDate
                    ElseIf dt IsNot Nothing AndAlso dt.Rows.Count <> FOList.Count AndAlso FOList.Count > 1 Then
                        txtFLNutz.Text = NOFLNutzVariation
                        txtDatum.Text = NOFLDateVariation
                    ElseIf Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                        Dim tmpFlNutz As String = dt.Rows(0).Item("FLNUTZ_TEXT").ToString

                        Dim different As Boolean = False
                        ' Levels are loaded for the first row's Beleg_ID only.
                        LoadEbenen(dt.Rows(0).Item("Beleg_ID"))

                        ' Any usage text that differs from the first row marks the selection as
                        ' mixed.
                        For i = 0 To dt.Rows.Count - 1
                            If dt.Rows(i).Item("FLNUTZ_TEXT").ToString <> tmpFlNutz Then
                                different = True
                                Exit For
                            End If
                        Next

                        If different Then
                            txtFLNutz.Text = NOFLNutzVariation
                            txtDatum.Text = NOFLDateVariation
                        ElseIf dt.Rows(0).Item("BELEG_ID") = -1 Then
                            txtFLNutz.Text = NOFLNutz
                            txtDatum.Text = dt.Rows(0).Item("CHDAT").ToString
                        Else
                            txtFLNutz.Text = tmpFlNutz & " (" & dt.Rows(0).Item("FLNUTZ_KAT") & ")"
                            txtDatum.Text = dt.Rows(0).Item("CHDAT").ToString
                        End If
                        cmdRemFLNutz.Enabled = Me.AllowWrite
                        ' The rent-area checkbox depends only on the Bestand write policy,
                        ' whatever type the selected version is.
                        chkMietflaeche.Enabled = m_SecPolicyBest.AllowWrite
                    Else
                        cmdRemFLNutz.Enabled = False
                        txtFLNutz.Text = NOFLNutz
                        txtDatum.Text = NOFLDate
                    End If

                    m_datasource.CloseConnection()


                Else
                    ' Without read rights, both buttons are disabled and no query is run.
                    txtFLNutz.Text = "keine Rechte zum Lesen!"
                    txtDatum.Text = ""
                    cmdAddFLNutz.Enabled = False
                    cmdRemFLNutz.Enabled = False
                End If
            Catch ex As Exception
                ' On a query error the connection is closed if a data source exists, and the full
                ' exception text is shown.
                cmdRemFLNutz.Enabled = False
                txtFLNutz.Text = "Fehler beim Abfragen!"
                txtDatum.Text = ""
                If Not m_datasource Is Nothing Then
                    m_datasource.CloseConnection()
                End If
                MsgBox(ex.ToString)
            End Try
        Else
            ' Nothing relevant is selected: the panel is hidden and m_RKVIds is cleared, while
            ' m_arrRKVIds stays Nothing.
            panFL.Visible = False
            lblNotSelected.Visible = True

            m_RKVIds = String.Empty
            tbBauteil.Text = "" 'T_FM_ZUWEISUNG.BAUTEIL
        End If

        ' Bauteil editing follows the Bestand write policy only.
        cmdBauteil.Enabled = m_SecPolicyBest.AllowWrite
        tbBauteil.Enabled = m_SecPolicyBest.AllowWrite

        LoadCBLFKommentar()

        ' Events are enabled again before the report windows refresh.
        m_EnableEvents = True

        UpdateReportWindows()
    End Sub

    ''' <summary>
    ''' The button's Tag holds the quoted id list, set only when reading was allowed; with no Tag,
    ''' no dialog opens. The category is set before the usage because changing the category rebinds
    ''' the usage list, which must contain the id being selected.
    ''' </summary>
    Private Sub cmdNutz_Click(sender As Object, e As EventArgs) Handles cmdNutz.Click
        Dim FLNutzId As String = ""
        Dim FLNutzKat As String = ""
        If Not DirectCast(sender, Button).Tag Is Nothing Then
            Dim dlg As New FLNutz(Me.AllowWrite, m_datasource)
            Dim DR As DialogResult = dlg.ShowDialog(DirectCast(sender, Button).Tag, cmbNorm.SelectedValue, FLNutzId, FLNutzKat)

            If DR = Windows.Forms.DialogResult.OK Then
                cmbFLNutzKAT.SelectedValue = FLNutzKat
                cmbFLNutz.SelectedValue = FLNutzId
            ElseIf DR = Windows.Forms.DialogResult.Yes Then
                cmbFLNutzKAT.SelectedValue = FLNutzKat
                cmbFLNutz.SelectedValue = FLNutzId
                ' A Yes result selects the usage and runs the assign button, so the assignment is
                ' written at once.
                cmdAddFLNutz.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prompts for a string and writes it as the RKVId of the first selected graph object; this
    ''' expects at least one object to be selected.
    ''' </summary>
    Private Sub pictureBox1_DoubleClick(sender As Object, e As EventArgs)
        If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            Dim RKVId As String = Microsoft.VisualBasic.InputBox("RKVID")
            CType(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0), ISHGBase).RKVId = RKVId
        End If
    End Sub

    ''' <summary>
    ''' Stores the norm in the session and settings, rebuilds the category list with two sentinel
    ''' rows, republishes the data, and refreshes the panel for the current selection through
    ''' SelectedGraphElementsChanged(Nothing).
    ''' </summary>
    Private Sub cmbNorm_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNorm.SelectedValueChanged
        Try
            SessionService.Set("FLMAN", "FLMan_SelectedNorm", cmbNorm.SelectedValue)

            If Not cmbNorm.SelectedValue Is Nothing Then
                Dim datatbl As DataTable = TORTERIO.BLL.FMFlaechenLayer.GetNutzungskategorien(m_datasource, cmbNorm.SelectedValue)
                If Not datatbl Is Nothing Then
                    ' Columns are addressed by position, so the category table must have its id
                    ' first and its display text third; -1 is the "please select" row, inserted at
                    ' index 0.
                    Dim datarow As DataRow = datatbl.NewRow()
                    datarow.Item(0) = -1
                    datarow.Item(2) = "Bitte auswählen..."
                    datatbl.Rows.InsertAt(datarow, 0)

                    ' -2 is the "show all" row at index 1; unlike -1 it is passed on to the usage
                    ' query like a normal category id.
                    datarow = datatbl.NewRow()
                    datarow.Item(0) = -2
                    datarow.Item(2) = "Alle Anzeigen"
                    datatbl.Rows.InsertAt(datarow, 1)

                    cmbFLNutzKAT.DisplayMember = "CMBTEXT"
                    cmbFLNutzKAT.ValueMember = "FLNUTZKAT_ID"
                    cmbFLNutzKAT.DataSource = datatbl
                End If
                My.Settings.Norm = cmbNorm.SelectedValue
                My.Settings.Save()

                'Datenübergeben -> ACHTUNG VersionId wir aus den Rechten bestimmt
                m_DataProvider.Norm = cmbNorm.SelectedValue
                m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")
                SelectedGraphElementsChanged(Nothing)
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Wechsel der Flächennorm " & ex.Message, ex)
            Return
        End Try
    End Sub

    Private Sub cmbFLNutzKAT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFLNutzKAT.SelectedIndexChanged
        Try
            ' Only the -1 sentinel disables the usage list; any other value, including -2, loads
            ' usages for that category.
            If cmbFLNutzKAT.SelectedValue <> "-1" Then
                cmbFLNutz.Enabled = True
                cmdAddFLNutz.Enabled = Me.AllowWrite

                Dim datatbl As DataTable = TORTERIO.BLL.FMFlaechenLayer.GetNutzungenZuNutzungskategorie(m_datasource, cmbNorm.SelectedValue, cmbFLNutzKAT.SelectedValue)
                If Not datatbl Is Nothing Then
                    If datatbl.Columns.Contains("Flnorm_og") Then
                        ' Computed display text: usage "Office" with og 2 and ug 1 shows "Office
                        ' (2.1)"; this is added only when the Flnorm_og column is present.
                        datatbl.Columns.Add("ColBezLang", GetType(String), "flnutz_text +' ('+ Flnorm_og+ '.' + Flnorm_ug + ')'")
                        cmbFLNutz.DisplayMember = "ColBezLang"
                    Else
                        cmbFLNutz.DisplayMember = "FLNUTZ_TEXT"
                    End If

                    cmbFLNutz.ValueMember = "FLNUTZ_ID"
                    cmbFLNutz.DataSource = datatbl
                End If
            Else
                ' The binding is cleared first because a bound ComboBox does not accept items
                ' added by hand.
                cmbFLNutz.DataSource = Nothing
                cmbFLNutz.Items.Add("keine Kategorie gewählt!")
                cmbFLNutz.SelectedIndex = 0
                cmbFLNutz.Enabled = False
                cmdAddFLNutz.Enabled = False
            End If
        Catch ex As Exception
            ' Errors while loading the usage list are ignored and leave the combos as they were.
            Return
        End Try
    End Sub
    Private Sub cmdAddFLNutz_Click(sender As Object, e As EventArgs) Handles cmdAddFLNutz.Click
        Try
            ' Writes the selected usage for every id in m_arrRKVIds; a nonzero result counts as
            ' success.
            Dim tmpResult As Integer = TORTERIO.BLL.FMFlaechenLayer.SetFL(m_datasource, m_arrRKVIds, VersionID, cmbFLNutz.SelectedValue, Me.m_UID)
            If CBool(tmpResult) Then
                ' The category text comes from the selected DataRowView, so this needs the usage
                ' combo to be bound, not in its "no category" state.
                txtFLNutz.Text = cmbFLNutz.Text & " (" & DirectCast(cmbFLNutz.SelectedItem, System.Data.DataRowView).Item("FLNUTZ_KAT") & ")"
                txtDatum.Text = Format(Now, FLDateFormat)

                cmdRemFLNutz.Enabled = Me.AllowWrite
                MsgBox("Zuweisung erfolgreich!", MsgBoxStyle.Information, "Zuweisen...")

                m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")
                AddZuweisungshistory()

                ' The grid is reloaded for the current ids, or for the literal '' when none were
                ' collected.
                Me.dgvNutz.DataSource = DBLayer.GetNutzflaechen(m_datasource, cmbNorm.SelectedValue, If(m_RKVIds Is Nothing, "''", m_RKVIds))
            Else
                MsgBox("Fehler beim Zuweisen!", MsgBoxStyle.Critical, "Zuweisen...")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Zuweisen!", MsgBoxStyle.Critical, "Zuweisen...")
        End Try

    End Sub

    Private Sub cmdRemFLNutz_Click(sender As Object, e As EventArgs) Handles cmdRemFLNutz.Click
        Try
            ' Removes the assignment for all collected ids in the selected version; a nonzero
            ' result counts as success.
            If CBool(TORTERIO.BLL.FMFlaechenLayer.DeleteFL(m_datasource, m_arrRKVIds, VersionID, m_UID)) Then
                txtFLNutz.Text = NOFLNutz
                txtDatum.Text = Format(Now, FLDateFormat)
                cmdRemFLNutz.Enabled = False
                MsgBox("Zuweisung löschen erfolgreich!", MsgBoxStyle.Information, "Zuweisung löschen...")
                m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")

            Else
                MsgBox("Fehler beim Löschen der Zuweisung!", MsgBoxStyle.Critical, "Zuweisung löschen...")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Zuweisung!", MsgBoxStyle.Critical, "Zuweisung löschen...")
            ' The connection is closed here only when an exception occurs.
            m_datasource.CloseConnection()
        End Try
    End Sub

    Private Sub chkMietflaeche_CheckedChanged(sender As Object, e As EventArgs) Handles chkMietflaeche.CheckedChanged
        If m_EnableEvents Then
        End If
    End Sub

    ''' <summary>
    ''' Opens a non-modal report window for the floors of the selected rooms, or for a floor id
    ''' taken from the plan's objects when no floor ids are found.
    ''' </summary>
    Private Sub Reports_Click(sender As Object, e As EventArgs)
        Try

            Dim RKVIds As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn
            Dim arrRKVIds() As String = RKVIds.Split(","c)

            Dim chosenRKVId As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("*")

            If RKVIds = String.Empty AndAlso Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Count > 0 Then
                For Each actobj As ISHGBase In XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                    ' The pattern means any one character, five digits, then "-000" and anything
                    ' after it; for "X12345-000-7" the first 10 characters plus "-100" give
                    ' 'X12345-000-100'.
                    If actobj.RKVId <> String.Empty AndAlso actobj.RKVId Like "?#####-000*" Then
                        RKVIds = "'" & actobj.RKVId.Substring(0, 10) & "-100'"
                        arrRKVIds = RKVIds.Split(","c)
                        Exit For

                    End If
                Next
            End If

            If Not arrRKVIds Is Nothing AndAlso arrRKVIds.Length > 0 AndAlso arrRKVIds(0) <> String.Empty Then

                Dim pathParam As String = TORTERIO.PlugInLib.PlugInManager.ReportsPath

                Dim rep As New TORTERIO.BLL.DRARALIO.FReports(pathParam, "FM", arrRKVIds, m_datasource.Connection, chosenRKVId, DRARALIOSecurityProvider.CurrentUser.Name, TORTERIO.BLL.DRARALIO.ReportWindowStyle.NonModal, TORTERIO.BLL.DRARALIO.EnumReportAusgabe.Vorschau)

                AddHandler rep.FormClosing, AddressOf ReportFormClosing
                'optional Events
                AddHandler rep.ArrangeReportWindows, AddressOf ArrangeReportWindows
                AddHandler rep.MinimizeReportWindows, AddressOf MinimizeWindows
                AddHandler rep.RestoreReportWindows, AddressOf RestoreWindows
                AddHandler rep.UpdateReportDataSetEvent, AddressOf UpdateReportDataset

                'SQLParameters
                Dim gversid As String = GetRelatedVersionsOrActual(Me.m_datasource, VersionID, 1, arrRKVIds(0).Substring(1, 6))
                ' Substring(1, 6) skips the leading quote of the first id, so 'X12345-000-100'
                ' yields X12345; related versions are looked up for three other area ids.
                Dim dversid As String = GetRelatedVersionsOrActual(Me.m_datasource, VersionID, 2, arrRKVIds(0).Substring(1, 6))
                Dim kversid As String = GetRelatedVersionsOrActual(Me.m_datasource, VersionID, 4, arrRKVIds(0).Substring(1, 6))

                ' The list starts with a space and stays " " when no Bestand versions exist; ids 4
                ' and 9 give " 4,9".
                Dim FMBestandVersIds As String = " "
                Dim sqlBestVers As String = "select id from T_FM_VERSION where BER_ID = 3 and Bestand = 1"
                Dim dtBestVers As DataTable = m_datasource.RunQuery(sqlBestVers)
                If dtBestVers.Rows.Count > 0 Then
                    For Each drBestVers As DataRow In dtBestVers.Rows
                        FMBestandVersIds = FMBestandVersIds & drBestVers.Item("id").ToString & ","
                    Next
                    FMBestandVersIds = FMBestandVersIds.TrimEnd(","c)
                End If

                rep.SQLParameters.Add("@gversid", gversid)
                rep.SQLParameters.Add("@dversid", dversid)
                rep.SQLParameters.Add("@flversid", VersionID)
                rep.SQLParameters.Add("@kversid", kversid)
                rep.SQLParameters.Add("@TempPfad", TORTERIO.PlugInLib.PlugInManager.AppDataPath)
                rep.SQLParameters.Add("@flnormid", cmbNorm.SelectedValue)
                ' The same six characters after the first quote, taken from the whole quoted list.
                rep.SQLParameters.Add("@lixegid", RKVIds.Substring(1, 6))
                rep.SQLParameters.Add("@AlleVersids", FMBestandVersIds)
                'ReportParameters
                rep.ReportParameters.Add(New ReportParameter("Normname", Me.cmbNorm.Text))

                'ReportWindows.Add
                m_ReportWindows.Add(rep.ID, rep)

                ' The window is shown centered after it has been stored in m_ReportWindows under
                ' its ID, with its closing, arranging, minimize, restore and data-update events
                ' wired to this control.
                rep.StartPosition = FormStartPosition.CenterScreen
                rep.Show()
            Else
                MsgBox("Es wurden keine RKV Informationen im aktuellen Plan gefunden! Das Berichtsfenster kann nicht angezeigt werden.", MsgBoxStyle.Exclamation, "Berichte...")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Berichtsfensters!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Berichte...")
        End Try
    End Sub


End Class
