' Publishes floor-space data for room keys (RKV_ID) through the plug-in manager, so other plug-ins
' receive usage categories, rental area and version details per key. PublishAll reads the floor
' ids from a document, looks up the versions and the read policy for each floor, and calls
' PublishAllInternal once per version. PublishAllInternal builds and runs the SQL, then hands
' every row to PublishData, which turns it into a property dictionary and publishes it under the
' row's RKV_ID. A Static table remembers the last query result, so a later call with ClearPrevData
' can first publish Nothing for each of those keys. Publishing needs the two-argument constructor,
' because only it sets the plug-in manager and the data source.
Imports TORTERIO
Imports TORTERIO.PlugInLib
Imports log4net
Imports TORTERIO.XMLStructure.XMLDocument
Imports GarlaRen.My.Resources
Imports TORTERIO.BLL.FMVersionLayer
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Common
Imports DRARALIOSecure

Namespace Flaechenmanagement
    Public Class FLDataProvider
        Implements TORTERIO.XMLStructure.IElementsDataProvider

        'Private members, for the DB sake
        Private m_PManager As TORTERIO.PlugInLib.PlugInManager
        ''' <summary>
        ''' Data source used for every query, which is closed again right after each query; it is
        ''' set only by the two-argument constructor.
        ''' </summary>
        Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
        Private m_Log As ILog
        Private m_Norm As Integer = 1


        ''' <summary>
        ''' Sets up logging only; m_PManager and m_ds stay Nothing, so the publish methods cannot
        ''' reach the database or the plug-in manager through this instance.
        ''' </summary>
        Public Sub New()
            ' The logger is keyed on FLMain, so these messages appear under that class's log
            ' category.
            m_Log = LogManager.GetLogger(GetType(FLMain))
            m_Log.Debug("FLDataProvider: Initialisiert")
        End Sub

        Public Sub New(ByVal PManager As TORTERIO.PlugInLib.PlugInManager, ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource)
            m_Log = LogManager.GetLogger(GetType(FLMain))
            m_PManager = PManager
            m_ds = ds
            m_Log.Debug("FLDataProvider: Initialisiert")
        End Sub

        Public Property Norm() As Integer
            Get
                Return m_Norm
            End Get
            Set(ByVal value As Integer)
                m_Norm = value
            End Set
        End Property

        Public ReadOnly Property Name() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.Name
            Get
                Return "FLManData"
            End Get
        End Property

        Public ReadOnly Property ProvidedName() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.ProvidedName
            Get
                ' Same value that PublishAll passes as the key for the security-policy lookup.
                Return FLMain.ProvidedName
            End Get
        End Property

        Public ReadOnly Property ProvidedName2() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.ProvidedName2
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property ProvidedName3() As String Implements TORTERIO.XMLStructure.IElementsDataProvider.ProvidedName3
            Get
                Return String.Empty
            End Get
        End Property


#Region "Publish"
        ''' <summary>
        ''' GesId is the body of an SQL IN list of floor ids. When it is empty, it is taken from
        ''' ObjectKeyProvider. VersionID below 0 skips the query and the notifications entirely.
        ''' </summary>
        Friend Sub PublishAllInternal(ByVal VersionID As Int32, ByVal AllowRead As Boolean, Optional ByVal ClearPrevData As Boolean = True, Optional ByVal GesId As String = "")
            Try
                m_Log.Debug(String.Format("FLDataProvider: VersionID: {0}, AllowRead: {1}", VersionID, AllowRead))
                ' Static local, so it keeps its value per instance across calls; it is replaced
                ' only when a query actually runs.
                Static prevTable As DataTable

                ' Republishing each previous RKV_ID with Nothing properties clears the old values
                ' at the receivers. PublishAll passes False, so the rows of several versions are
                ' not cleared by each other.
                If ClearPrevData Then
                    'gibt es denn alte Daten?
                    If Not prevTable Is Nothing Then
                        For Each r As DataRow In prevTable.Rows
                            m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "FLMan", r.Item("RKV_ID"), Nothing)
                        Next
                    End If
                End If
                If VersionID > -1 Then
                    If GesId = String.Empty Then
                        GesId = ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn()
                    End If
                    ' An unquoted single id is wrapped as a literal, e.g. 0101 becomes '0101',
                    ' giving the filter Substring(...,1,14) in ('0101'). A list that already
                    ' starts with a quote is used unchanged.
                    If Not GesId.StartsWith("'") Then
                        GesId = ToSqlStringLiteral(GesId)
                    End If
                    If GesId <> String.Empty Then

                        If AllowRead Then
                            Dim sql As String = FMFlaechenLayer.GetSQLPublishAllInfo
                            ' Each RKV_ID is matched by its first 14 characters, so all keys that
                            ' share a prefix from the list are selected.
                            sql = sql.Replace("@filter", " Substring(T_FM_BELEGFLAECHE.RKV_ID,1,14) in " & "(" & GesId & ")")
                            ' VersionID and m_Norm are converted to text by Replace; being
                            ' numbers, they need no quoting.
                            sql = sql.Replace("@versid", VersionID)
                            sql = sql.Replace("@flnorm", m_Norm)

                            Dim FLDS As DataTable = m_ds.RunQuery(sql)
                            ' Stored before publishing, so the next clearing call covers exactly
                            ' these rows even if publishing fails.
                            prevTable = FLDS
                            m_ds.CloseConnection()

                            ' Select() with no filter returns all rows as a DataRow array, which
                            ' PublishData accepts as an IList.
                            PublishData(FLDS.Select)
                        End If
                    End If
                    'Damit werden die RKV_ID s, welche zurückgekehrt treu gezeigt und mit farben ausgestattet
                    m_PManager.PublishInformation("Eigenschaftenfärbung", "FLMan", Nothing, Nothing)
                    ' Both notifications are sent whenever VersionID is not negative, even when
                    ' reading is denied or the query returned no rows.
                    m_PManager.PublishInformation("Beschriften", "FLMan", Nothing, Nothing)
                End If
            Catch ex As Exception
                ' Errors are logged and swallowed; prevTable keeps whatever it held last.
                m_Log.Error("FLDataProvider", ex)
            End Try
        End Sub


        ''' <summary>
        ''' Each floor is handled independently. Every version row of that floor triggers one
        ''' PublishAllInternal call with the floor's own read permission.
        ''' </summary>
        Public Function PublishAll(ByVal Doc As TORTERIO.XMLStructure.XMLDocument.XMLDoc) As System.Int32 Implements TORTERIO.XMLStructure.IElementsDataProvider.PublishAll
            Try
                Dim floors() As String = ObjectKeyProvider.GetFloorIds_FromROOMs_Arr(Doc)
                m_Log.Debug("FLDataProvider: " & Join(floors, ","))
                If Not floors Is Nothing Then

                    For Each FloorId As String In floors

                        ' Versions are looked up by the first six characters of the floor id, e.g.
                        ' AB12CD from AB12CD0104. A shorter id throws here, which is caught below
                        ' and ends the loop for the remaining floors.
                        Dim Vers As DataTable = GetVersionBestandByBerIdAndRKVId(m_ds, 3, FloorId.Substring(0, 6))
                        ' With AllowRead false, PublishAllInternal runs no query but still sends
                        ' the follow-up notifications.
                        Dim vsecpolicy As DRARALIOSecurityPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(FLMain.ProvidedName, FloorId)
                        m_Log.Debug("FLDataProvider: " & vsecpolicy.ToString)

                        For Each version As DataRow In Vers.Rows
                            ' ClearPrevData False lets the rows of several versions accumulate.
                            ' The floor id is quoted here, so it passes the quote check in
                            ' PublishAllInternal unchanged.
                            PublishAllInternal(version.Item("ID"), vsecpolicy.AllowRead, False, ToSqlStringLiteral(FloorId))
                        Next

                    Next  'For Each  floor

                End If 'floor is nothing

            Catch ex As Exception
                m_Log.Error("FLDataProvider", ex)
            End Try
        End Function

        ''' <summary>
        ''' Doubles embedded single quotes, e.g. ab'c becomes 'ab''c', so the value stays one SQL
        ''' string literal.
        ''' </summary>
        Private Shared Function ToSqlStringLiteral(ByVal value As String) As String
            Return "'" & value.Replace("'", "''") & "'"
        End Function

        Public Function PublishData(ByVal Doc As TORTERIO.XMLStructure.XMLDocument.XMLDoc) As System.Int32 Implements TORTERIO.XMLStructure.IElementsDataProvider.PublishData

        End Function
        ''' <summary>
        ''' Each item must be a DataRow. There is no Try here, so exceptions go to the caller, which
        ''' in PublishAllInternal is caught and logged. Property names are all distinct, so
        ''' Dictionary.Add cannot hit a duplicate key.
        ''' </summary>
        Public Function PublishData(ByVal data As System.Collections.IList) As Int32
            For Each Row As DataRow In data

                Dim RKVId As String = Row("RKV_ID")
                Dim Properties As New Dictionary(Of String, PropertyValue)()
                Dim Prop As PropertyValue

                'Properties hinzufügen
                Prop = New PropertyValue("FLNutzKat", Row("FLNUTZ_KAT_Kombi").ToString(), strPubFLNutzKatDisplayName, strPubCategory, strPubFLNutzKatDesc, GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                Prop = New PropertyValue("FLNutz", Row("FLNUTZ_TEXT_Kombi").ToString(), strPubFLNutzDisplayName, strPubCategory, strPubFLNutzDesc, GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                ' The coded variants exist only when the query returns flnorm_og. E.g. Kombi X
                ' with og 2 and ug 3 gives X2.3, and text Office gives Office (2.3).
                If Row.Table.Columns.Contains("flnorm_og") Then
                    Prop = New PropertyValue("FLNutzKatMitCode", Row("FLNUTZ_KAT_Kombi").ToString() & Row("flnorm_og").ToString & "." & Row("flnorm_ug").ToString, strPubFLNutzKatDisplayName & " mit Code", strPubCategory, strPubFLNutzDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)

                    Prop = New PropertyValue("FLNutzMitCode", Row("FLNUTZ_TEXT").ToString() & " (" & Row("flnorm_og").ToString & "." & Row("flnorm_ug").ToString & ")", strPubFLNutzDisplayName & " mit Code", strPubCategory, strPubFLNutzDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If

                Prop = New PropertyValue("FLMietflaeche", Row("mietflaeche").ToString(), strPubMietflaecheDisplayName, strPubCategory, strPubMietflaecheDesc, GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                ' A null change date is replaced by FLMain.NOFLDate. IIf evaluates both branches,
                ' which is harmless here because both only read values.
                Prop = New PropertyValue("FLDate", IIf(IsDBNull(Row("CHDAT")), FLMain.NOFLDate, Row("CHDAT")), strPubFLDateDisplayName, strPubCategory, strPubFLDateDesc, GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                Prop = New PropertyValue("FLBTTEXT", Row("Bauteil").ToString(), strPubBTDisplayName, strPubCategory, strPubBTDesc, GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                Prop = New PropertyValue("FLKommentar", Row("vermietet_kommentar").ToString(), "Kommentar", strPubCategory, strPubBTDesc, GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                Prop = New PropertyValue("FLVersion", Row("Version").ToString(), strPubVersionDisplayName, strPubCategory, "", GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                Prop = New PropertyValue("FLVersName", Row("Name").ToString(), strPubVersNameDisplayName, strPubCategory, "", GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                Prop = New PropertyValue("FLVersID", Row("VersionID").ToString(), strPubVersIdDisplayName, strPubCategory, "", GetType(String).FullName)
                Properties.Add(Prop.Name, Prop)

                ' ToString on DBNull yields an empty string, so null and empty level texts are
                ' both left out of the dictionary rather than published blank.
                If Row("FLNUTZKAT_TEXT1").ToString() <> "" Then
                    Prop = New PropertyValue("FLNUTZKAT_TEXT1", Row("FLNUTZKAT_TEXT1").ToString(), "Ebene 1", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If
                If Row("FLNUTZKAT_TEXT2").ToString() <> "" Then
                    Prop = New PropertyValue("FLNUTZKAT_TEXT2", Row("FLNUTZKAT_TEXT2").ToString(), "Ebene 2", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If
                If Row("FLNUTZKAT_TEXT3").ToString() <> "" Then
                    Prop = New PropertyValue("FLNUTZKAT_TEXT3", Row("FLNUTZKAT_TEXT3").ToString(), "Ebene 3", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If
                If Row("FLNUTZKAT_TEXT4").ToString() <> "" Then
                    Prop = New PropertyValue("FLNUTZKAT_TEXT4", Row("FLNUTZKAT_TEXT4").ToString(), "Ebene 4", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If

                'KURZTEXT der einzelnen Ebenen Dazu
                If Row("flnutz_kat_eb1").ToString() <> "" Then
                    Prop = New PropertyValue("flnutz_kat_eb1", Row("flnutz_kat_eb1").ToString(), "Ebene 1 Kurz", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If
                If Row("flnutz_kat_eb2").ToString() <> "" Then
                    Prop = New PropertyValue("flnutz_kat_eb2", Row("flnutz_kat_eb2").ToString(), "Ebene 2 Kurz", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If
                If Row("flnutz_kat_eb3").ToString() <> "" Then
                    Prop = New PropertyValue("flnutz_kat_eb3", Row("flnutz_kat_eb3").ToString(), "Ebene 3 Kurz", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If
                If Row("flnutz_kat_eb4").ToString() <> "" Then
                    Prop = New PropertyValue("flnutz_kat_eb4", Row("flnutz_kat_eb4").ToString(), "Ebene 4 Kurz", strPubCategory, strPubBTDesc, GetType(String).FullName)
                    Properties.Add(Prop.Name, Prop)
                End If

                'Veröffentlichen
                m_PManager.PublishInformation("GarlaRen.DRARALIODataCollector", "FLMan", RKVId, Properties)
            Next
            'Veröffentlichen
            m_PManager.PublishInformation("Eigenschaftenfärbung", "FLMan", Nothing, Nothing)
        End Function

#End Region

        ''' <summary>
        ''' Returns Nothing; SupportsQuery reports False for this provider.
        ''' </summary>
        Public Function QueryData(ByVal Doc As TORTERIO.XMLStructure.XMLDocument.XMLDoc) As Object Implements TORTERIO.XMLStructure.IElementsDataProvider.QueryData

        End Function

        ReadOnly Property SupportsPublishDataByData() As Boolean Implements TORTERIO.XMLStructure.IElementsDataProvider.SupportsPublishDataByData
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Reported True although the document-based PublishData has an empty body and returns 0.
        ''' </summary>
        ReadOnly Property SupportsPublishDataByDoc() As Boolean Implements TORTERIO.XMLStructure.IElementsDataProvider.SupportsPublishDataByDoc
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Spelled as the interface declares it; renaming would break the Implements clause.
        ''' </summary>
        ReadOnly Property SupportsPulishAll() As Boolean Implements TORTERIO.XMLStructure.IElementsDataProvider.SupportsPulishAll
            Get
                Return True
            End Get
        End Property

        ReadOnly Property SupportsQuery() As Boolean Implements TORTERIO.XMLStructure.IElementsDataProvider.SupportsQuery
            Get
                Return False
            End Get
        End Property

    End Class

End Namespace
