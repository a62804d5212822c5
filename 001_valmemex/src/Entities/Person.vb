Imports System.Xml.Serialization

Namespace Entities
    ''' <summary>
    ''' The client or the spouse. FullName is what accounts name as their Owner.
    ''' </summary>
    <Serializable()> Public Class Person
        <XmlIgnore()> Public Property Id() As Long
        Public Property FirstName() As String
        Public Property LastName() As String
        Public Property NickName() As String
        Public Property Sex() As String
        Public Property DOB() As Date?
        Public Property SSN() As String
        Public Property HomePhoneNum() As String
        Public Property WorkPhoneNum() As String
        Public Property CellPhoneNum() As String
        Public Property Address() As Address
        Public Property Employer() As String
        Public Property Occupation() As String
        Public Property RetirementAge() As Integer

        Public Sub New()
            Id = -1       'Id of -1 means it's not saved to the DB yet
            FirstName = ""
            LastName = ""
            NickName = ""
            Sex = ""
            SSN = ""
            HomePhoneNum = ""
            WorkPhoneNum = ""
            CellPhoneNum = ""
            Employer = ""
            Occupation = ""
        End Sub

        ' Never Nothing: "" for a person with no name.
        Public ReadOnly Property FullName() As String
            Get
                Return (FirstName & " " & LastName).Trim
            End Get
        End Property

        ' 0 when there is no date of birth.
        Public ReadOnly Property Age() As Integer
            Get
                If Not DOB.HasValue Then Return 0
                Return GUIUtil.CalcAge(DOB.Value)
            End Get
        End Property

        ' Date.MinValue when there is no date of birth.
        Public ReadOnly Property RetirementDate() As Date
            Get
                If Not DOB.HasValue Then Return Date.MinValue
                Return GUIUtil.CalcRetirementDate(RetirementAge, DOB.Value)
            End Get
        End Property
    End Class
End Namespace
