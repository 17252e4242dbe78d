' Stand-in for the phone's Microsoft.WindowsMobile.PocketOutlook library: only the members
' SmartProfile calls. The calendar is an XML file named by the environment variable
' POCKETOUTLOOK_CALENDAR, a <Calendar> of <Appointment> elements; no variable or no file gives an
' empty calendar.
Namespace Microsoft.WindowsMobile.PocketOutlook

    ''' <summary>
    ''' Dispose is empty in this stub, whereas the library's OutlookSession releases its connection
    ''' to the phone's calendar store there, so a Using block or Dispose call has nothing to free
    ''' here.
    ''' </summary>
    Public Enum BusyStatus
        Free = 0
        Tentative = 1
        Busy = 2
        OutOfOffice = 3
    End Enum

    Public Enum RecurrenceType
        Daily
        Weekly
        Monthly
        MonthByNumber
        Yearly
        YearByNumber
    End Enum

    <Flags()> Public Enum DaysOfWeek
        None = 0
        Sunday = &H1
        Monday = &H2
        Tuesday = &H4
        Wednesday = &H8
        Thursday = &H10
        Friday = &H20
        Saturday = &H40
    End Enum

    Public Class RecurrencePattern
        Public Property RecurrenceType As RecurrenceType
        Public Property Interval As Integer = 1
        Public Property PatternEndDate As Date
        Public Property NoEndDate As Boolean = True
        Public Property DaysOfWeekMask As DaysOfWeek
        Public Property Instance As Integer

        Friend Function Copy() As RecurrencePattern
            Return DirectCast(MemberwiseClone(), RecurrencePattern)
        End Function
    End Class

    Public Class Appointment
        Public Property Subject As String = ""
        Public Property Start As Date
        Public Property [End] As Date
        ''' <summary>Comma-separated, as the phone's calendar keeps them.</summary>
        Public Property Categories As String = ""
        Public Property BusyStatus As BusyStatus = BusyStatus.Busy
        Public Property AllDayEvent As Boolean
        Public Property IsRecurring As Boolean
        Public Property RecurrencePattern As New RecurrencePattern

        Friend Function Copy() As Appointment
            Dim result As Appointment = DirectCast(MemberwiseClone(), Appointment)
            result.RecurrencePattern = RecurrencePattern.Copy()
            Return result
        End Function
    End Class

    Public Class AppointmentCollection
        Implements IDisposable

        Private Shared ReadOnly Condition As New Regex("^\[(\w+)\]\s*(<=|>=|<>|<|>|=)\s*(?:""([^""]*)""|(\S+))$")
        Private ReadOnly items As List(Of Appointment)

        Friend Sub New(ByVal items As List(Of Appointment))
            Me.items = items
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return items.Count
            End Get
        End Property

        ''' <summary>
        ''' Each read hands out a fresh copy, as the phone's calendar store does, so changes made to
        ''' it do not stay in the calendar.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Appointment
            Get
                Return items(index).Copy()
            End Get
        End Property

        Public Sub Sort(ByVal propertyName As String, ByVal descending As Boolean)
            Dim prop As PropertyInfo = GetType(Appointment).GetProperty(propertyName)
            Dim sorted As List(Of Appointment) = items.OrderBy(Function(a) prop.GetValue(a, Nothing)).ToList()
            If descending Then sorted.Reverse()
            items.Clear()
            items.AddRange(sorted)
        End Sub

        ''' <summary>
        ''' Keeps, in this collection's order, the items that meet every "[Property] op value"
        ''' condition of the filter; conditions are joined by AND and values are read in the
        ''' property's type and the current culture.
        ''' </summary>
        Public Function Restrict(ByVal filter As String) As AppointmentCollection
            Dim conditions As New List(Of Match)
            For Each part As String In Regex.Split(filter.Trim(), "\s+AND\s+", RegexOptions.IgnoreCase)
                Dim found As Match = Condition.Match(part)
                If Not found.Success Then Throw New ArgumentException("Cannot read the filter: " & part)
                conditions.Add(found)
            Next
            Return New AppointmentCollection(items.FindAll(Function(a) conditions.TrueForAll(Function(c) Holds(a, c))))
        End Function

        Private Shared Function Holds(ByVal appt As Appointment, ByVal c As Match) As Boolean
            Dim prop As PropertyInfo = GetType(Appointment).GetProperty(c.Groups(1).Value)
            If prop Is Nothing Then Throw New ArgumentException("No such property: " & c.Groups(1).Value)
            Dim text As String = c.Groups(3).Value & c.Groups(4).Value
            Dim wanted As Object
            If prop.PropertyType.IsEnum Then
                wanted = [Enum].Parse(prop.PropertyType, text, True)
            Else
                wanted = Convert.ChangeType(text, prop.PropertyType, Globalization.CultureInfo.CurrentCulture)
            End If
            Dim order As Integer = Comparer(Of Object).Default.Compare(prop.GetValue(appt, Nothing), wanted)
            Select Case c.Groups(2).Value
                Case "<" : Return order < 0
                Case ">" : Return order > 0
                Case "<=" : Return order <= 0
                Case ">=" : Return order >= 0
                Case "=" : Return order = 0
                Case Else : Return order <> 0
            End Select
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class AppointmentFolder
        Private ReadOnly myItems As AppointmentCollection

        Friend Sub New(ByVal items As AppointmentCollection)
            myItems = items
        End Sub

        Public ReadOnly Property Items() As AppointmentCollection
            Get
                Return myItems
            End Get
        End Property
    End Class

    Public Class OutlookSession
        Implements IDisposable

        Private Shared ReadOnly Reader As New XmlSerializer(GetType(List(Of Appointment)), New XmlRootAttribute("Calendar"))
        Private ReadOnly myAppointments As AppointmentFolder

        Public Sub New()
            Dim items As New List(Of Appointment)
            Dim fileName As String = Environment.GetEnvironmentVariable("POCKETOUTLOOK_CALENDAR")
            If Not String.IsNullOrEmpty(fileName) AndAlso File.Exists(fileName) Then
                Using stream As New StreamReader(fileName)
                    items = DirectCast(Reader.Deserialize(stream), List(Of Appointment))
                End Using
            End If
            myAppointments = New AppointmentFolder(New AppointmentCollection(items))
        End Sub

        Public ReadOnly Property Appointments() As AppointmentFolder
            Get
                Return myAppointments
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
