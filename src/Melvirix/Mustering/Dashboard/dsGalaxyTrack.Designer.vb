Option Strict Off
Option Explicit On

Namespace Melvirix.Mustering.Dashboard
Partial Public Class dsGalaxyTrack
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ObservationLogDataTable
        Inherits Global.System.Data.TypedTableBase(Of ObservationLogRow)
        
        Private _recordIdColumn As Global.System.Data.DataColumn
        
        Private _observationTimeColumn As Global.System.Data.DataColumn
        
        Private _rfidEpcColumn As Global.System.Data.DataColumn
        
        Private _rfidTidColumn As Global.System.Data.DataColumn
        
        Private _tagFilterValueColumn As Global.System.Data.DataColumn
        
        Private _badgeTypeColumn As Global.System.Data.DataColumn
        
        Private _yearColumn As Global.System.Data.DataColumn
        
        Private _dayOfYearColumn As Global.System.Data.DataColumn
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ObservationLogRow
            Get
                Return CType(Me.Rows(index),ObservationLogRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ObservationLogRowChanging As ObservationLogRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ObservationLogRowChanged As ObservationLogRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ObservationLogRowDeleting As ObservationLogRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ObservationLogRowDeleted As ObservationLogRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddObservationLogRow(ByVal row As ObservationLogRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddObservationLogRow( _
                    ByVal RecordId As Integer,  _
                    ByVal ObservationTime As Date,  _
                    ByVal RFIDEPC As String,  _
                    ByVal RFIDTID As String,  _
                    ByVal TagFilterValue As Short,  _
                    ByVal BadgeType As Integer,  _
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
                    ByVal SentToCloud As Short) As ObservationLogRow
            Dim rowObservationLogRow As ObservationLogRow = CType(Me.NewRow,ObservationLogRow)
            Dim columnValuesArray() As Object = New Object() {RecordId, ObservationTime, RFIDEPC, RFIDTID, TagFilterValue, BadgeType, Year, DOY, ReferenceNumber, Identifier, Portal, StationName, Antenna, ObsType, UserId, ErrorCode, Code1, SentToCloud}
            rowObservationLogRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowObservationLogRow)
            Return rowObservationLogRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByRecordId(ByVal RecordId As Integer) As ObservationLogRow
            Return CType(Me.Rows.Find(New Object() {RecordId}),ObservationLogRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ObservationLogDataTable = CType(MyBase.Clone,ObservationLogDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ObservationLogDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me._recordIdColumn = MyBase.Columns("RecordId")
            Me._observationTimeColumn = MyBase.Columns("ObservationTime")
            Me._rfidEpcColumn = MyBase.Columns("RFIDEPC")
            Me._rfidTidColumn = MyBase.Columns("RFIDTID")
            Me._tagFilterValueColumn = MyBase.Columns("TagFilterValue")
            Me._badgeTypeColumn = MyBase.Columns("BadgeType")
            Me._yearColumn = MyBase.Columns("Year")
            Me._dayOfYearColumn = MyBase.Columns("DOY")
            Me._referenceNumberColumn = MyBase.Columns("ReferenceNumber")
            Me._identifierColumn = MyBase.Columns("Identifier")
            Me._portalColumn = MyBase.Columns("Portal")
            Me._stationNameColumn = MyBase.Columns("StationName")
            Me._antennaColumn = MyBase.Columns("Antenna")
            Me._obsTypeColumn = MyBase.Columns("ObsType")
            Me._userIdColumn = MyBase.Columns("UserId")
            Me._errorCodeColumn = MyBase.Columns("ErrorCode")
            Me._code1Column = MyBase.Columns("Code1")
            Me._sentToCloudColumn = MyBase.Columns("SentToCloud")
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
            Me._rfidTidColumn = New Global.System.Data.DataColumn("RFIDTID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._rfidTidColumn)
            Me._tagFilterValueColumn = New Global.System.Data.DataColumn("TagFilterValue", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._tagFilterValueColumn)
            Me._badgeTypeColumn = New Global.System.Data.DataColumn("BadgeType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._badgeTypeColumn)
            Me._yearColumn = New Global.System.Data.DataColumn("Year", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._yearColumn)
            Me._dayOfYearColumn = New Global.System.Data.DataColumn("DOY", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._dayOfYearColumn)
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
            Me._sentToCloudColumn = New Global.System.Data.DataColumn("SentToCloud", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._sentToCloudColumn)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me._recordIdColumn}, true))
            Me._recordIdColumn.AllowDBNull = false
            Me._recordIdColumn.Unique = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewObservationLogRow() As ObservationLogRow
            Return CType(Me.NewRow,ObservationLogRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ObservationLogRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ObservationLogRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ObservationLogRowChangedEvent) Is Nothing) Then
                RaiseEvent ObservationLogRowChanged(Me, New ObservationLogRowChangeEvent(CType(e.Row,ObservationLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ObservationLogRowChangingEvent) Is Nothing) Then
                RaiseEvent ObservationLogRowChanging(Me, New ObservationLogRowChangeEvent(CType(e.Row,ObservationLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ObservationLogRowDeletedEvent) Is Nothing) Then
                RaiseEvent ObservationLogRowDeleted(Me, New ObservationLogRowChangeEvent(CType(e.Row,ObservationLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ObservationLogRowDeletingEvent) Is Nothing) Then
                RaiseEvent ObservationLogRowDeleting(Me, New ObservationLogRowChangeEvent(CType(e.Row,ObservationLogRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemoveObservationLogRow(ByVal row As ObservationLogRow)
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
            attribute2.FixedValue = "ObservationLogDataTable"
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
    
End Class
End Namespace
