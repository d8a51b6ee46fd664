Namespace Melvirix.Mustering.Dashboard
Partial Public Class dsGalaxyTrack
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ObservationDataDataTable
        Inherits Global.System.Data.TypedTableBase(Of ObservationDataRow)
        
        Private _recordIdColumn As Global.System.Data.DataColumn
        
        Private _observationTimeColumn As Global.System.Data.DataColumn
        
        Private _rfidEpcColumn As Global.System.Data.DataColumn
        
        Private _firstNameColumn As Global.System.Data.DataColumn
        
        Private _lastNameColumn As Global.System.Data.DataColumn
        
        Private _tagFilterValueColumn As Global.System.Data.DataColumn
        
        Private _badgeTypeColumn As Global.System.Data.DataColumn
        
        Private _badgeDescColumn As Global.System.Data.DataColumn
        
        Private _yearColumn As Global.System.Data.DataColumn
        
        Private _doyColumn As Global.System.Data.DataColumn
        
        Private _referenceNumberColumn As Global.System.Data.DataColumn
        
        Private _identifierColumn As Global.System.Data.DataColumn
        
        Private _portalColumn As Global.System.Data.DataColumn
        
        Private _stationNameColumn As Global.System.Data.DataColumn
        
        Private _antennaColumn As Global.System.Data.DataColumn
        
        Private _obsTypeColumn As Global.System.Data.DataColumn
        
        Private _userIdColumn As Global.System.Data.DataColumn
        
        Private _errorCodeColumn As Global.System.Data.DataColumn
        
        Private _code1Column As Global.System.Data.DataColumn
        
        Private _sentToCloudColumn As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ObservationDataRowDeleted As ObservationDataRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddObservationDataRow(ByVal row As ObservationDataRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddObservationDataRow( _
                    ByVal RecordId As Integer,  _
                    ByVal ObservationTime As Date,  _
                    ByVal RFIDEPC As String,  _
                    ByVal FirstName As String,  _
                    ByVal LastName As String,  _
                    ByVal TagFilterValue As Short,  _
                    ByVal BadgeType As Integer,  _
                    ByVal BadgeDesc As String,  _
                    ByVal Year As Integer,  _
                    ByVal DOY As Integer,  _
                    ByVal ReferenceNumber As Integer,  _
                    ByVal Identifier As String,  _
                    ByVal Portal As String,  _
                    ByVal StationName As String,  _
                    ByVal Antenna As Short,  _
                    ByVal ObsType As String,  _
                    ByVal UserId As String,  _
                    ByVal ErrorCode As Integer,  _
                    ByVal Code1 As String,  _
                    ByVal SentToCloud As String) As ObservationDataRow
            Dim rowObservationDataRow As ObservationDataRow = CType(Me.NewRow,ObservationDataRow)
            Dim columnValuesArray() As Object = New Object() {RecordId, ObservationTime, RFIDEPC, FirstName, LastName, TagFilterValue, BadgeType, BadgeDesc, Year, DOY, ReferenceNumber, Identifier, Portal, StationName, Antenna, ObsType, UserId, ErrorCode, Code1, SentToCloud}
            rowObservationDataRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowObservationDataRow)
            Return rowObservationDataRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ObservationDataDataTable = CType(MyBase.Clone,ObservationDataDataTable)
            cln.InitVars()
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ObservationDataDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            _recordIdColumn = MyBase.Columns("RecordId")
            _observationTimeColumn = MyBase.Columns("ObservationTime")
            _rfidEpcColumn = MyBase.Columns("RFIDEPC")
            _firstNameColumn = MyBase.Columns("FirstName")
            _lastNameColumn = MyBase.Columns("LastName")
            _tagFilterValueColumn = MyBase.Columns("TagFilterValue")
            _badgeTypeColumn = MyBase.Columns("BadgeType")
            _badgeDescColumn = MyBase.Columns("BadgeDesc")
            _yearColumn = MyBase.Columns("Year")
            _doyColumn = MyBase.Columns("DOY")
            _referenceNumberColumn = MyBase.Columns("ReferenceNumber")
            _identifierColumn = MyBase.Columns("Identifier")
            _portalColumn = MyBase.Columns("Portal")
            _stationNameColumn = MyBase.Columns("StationName")
            _antennaColumn = MyBase.Columns("Antenna")
            _obsTypeColumn = MyBase.Columns("ObsType")
            _userIdColumn = MyBase.Columns("UserId")
            _errorCodeColumn = MyBase.Columns("ErrorCode")
            _code1Column = MyBase.Columns("Code1")
            _sentToCloudColumn = MyBase.Columns("SentToCloud")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me._recordIdColumn = New Global.System.Data.DataColumn("RecordId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._recordIdColumn)
            Me._observationTimeColumn = New Global.System.Data.DataColumn("ObservationTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._observationTimeColumn)
            Me._rfidEpcColumn = New Global.System.Data.DataColumn("RFIDEPC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._rfidEpcColumn)
            Me._firstNameColumn = New Global.System.Data.DataColumn("FirstName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._firstNameColumn)
            Me._lastNameColumn = New Global.System.Data.DataColumn("LastName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._lastNameColumn)
            Me._tagFilterValueColumn = New Global.System.Data.DataColumn("TagFilterValue", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._tagFilterValueColumn)
            Me._badgeTypeColumn = New Global.System.Data.DataColumn("BadgeType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._badgeTypeColumn)
            Me._badgeDescColumn = New Global.System.Data.DataColumn("BadgeDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._badgeDescColumn)
            Me._yearColumn = New Global.System.Data.DataColumn("Year", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._yearColumn)
            Me._doyColumn = New Global.System.Data.DataColumn("DOY", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._doyColumn)
            Me._referenceNumberColumn = New Global.System.Data.DataColumn("ReferenceNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._referenceNumberColumn)
            Me._identifierColumn = New Global.System.Data.DataColumn("Identifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._identifierColumn)
            Me._portalColumn = New Global.System.Data.DataColumn("Portal", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._portalColumn)
            Me._stationNameColumn = New Global.System.Data.DataColumn("StationName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._stationNameColumn)
            Me._antennaColumn = New Global.System.Data.DataColumn("Antenna", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._antennaColumn)
            Me._obsTypeColumn = New Global.System.Data.DataColumn("ObsType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._obsTypeColumn)
            Me._userIdColumn = New Global.System.Data.DataColumn("UserId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._userIdColumn)
            Me._errorCodeColumn = New Global.System.Data.DataColumn("ErrorCode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._errorCodeColumn)
            Me._code1Column = New Global.System.Data.DataColumn("Code1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._code1Column)
            Me._sentToCloudColumn = New Global.System.Data.DataColumn("SentToCloud", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._sentToCloudColumn)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewObservationDataRow() As ObservationDataRow
            Return CType(Me.NewRow,ObservationDataRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ObservationDataRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ObservationDataRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ObservationDataRowChanged(Me, New ObservationDataRowChangeEvent(CType(e.Row,ObservationDataRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ObservationDataRowChanging(Me, New ObservationDataRowChangeEvent(CType(e.Row,ObservationDataRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ObservationDataRowDeleted(Me, New ObservationDataRowChangeEvent(CType(e.Row,ObservationDataRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ObservationDataRowDeleting(Me, New ObservationDataRowChangeEvent(CType(e.Row,ObservationDataRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemoveObservationDataRow(ByVal row As ObservationDataRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As dsGalaxyTrack = New dsGalaxyTrack()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ObservationDataDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ObservationLogRow
        Inherits Global.System.Data.DataRow
        
        Private _observationLogTable As ObservationLogDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me._observationLogTable = CType(Me.Table,ObservationLogDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property RecordId() As Integer
            Get
                Return CType(Me(Me._observationLogTable.RecordIdColumn),Integer)
            End Get
            Set
                Me(Me._observationLogTable.RecordIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ObservationTime() As Date
            Get
                Try 
                    Return CType(Me(Me._observationLogTable.ObservationTimeColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column ObservationTime in table ObservationLog is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._observationLogTable.ObservationTimeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property RFIDEPC() As String
            Get
                Try 
                    Return CType(Me(Me._observationLogTable.RFIDEPCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column RFIDEPC in table ObservationLog is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._observationLogTable.RFIDEPCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property RFIDTID() As String
            Get
                Try 
                    Return CType(Me(Me._observationLogTable.RFIDTIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column RFIDTID in table ObservationLog is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._observationLogTable.RFIDTIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TagFilterValue() As Short
            Get
                Try 
                    Return CType(Me(Me._observationLogTable.TagFilterValueColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column TagFilterValue in table ObservationLog is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._observationLogTable.TagFilterValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property BadgeType() As Integer
            Get
                Try 
                    Return CType(Me(Me._observationLogTable.BadgeTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column BadgeType in table ObservationLog is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._observationLogTable.BadgeTypeColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
End Namespace
