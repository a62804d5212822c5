' Holds the settings for one report run: its kind, the client and spouse ages at death, three
' title lines, a grid column format and two year ranges, one for the model and one for the view.
' The constructor starts the view at the current year, stretches it over MAX_YEARS years and
' copies that range to the model. DiesAtAge and NumYearsInView are worked out from stored values
' rather than kept separately.
Option Explicit On
Option Strict On


Namespace Entities
    <Serializable()>
    Public Class ReportOptions
        Implements ICloneable
        Public Property ReportKind As ReportKindEnum = ReportKindEnum.Rpt_Default
        Public Property ClientDiesAtAge As Integer = 0
        Public Property SpouseDiesAtAge As Integer = 0
        Public Property ReportTitleLine1 As String
        Public Property ReportTitleLine2 As String
        Public Property ReportTitleLine3 As String
        Public Property UltraGridColumnFormat As String
        Public Property modelStartYear As Integer
        Public Property modelEndYear As Integer
        Public Property viewStartYear As Integer = Now.Year()
        Public Property viewEndYear As Integer
        ''' <summary>
        ''' Returns the spouse age only for Rpt_SpouseDies; every other kind, including the default,
        ''' uses the client age.
        ''' </summary>
        Public ReadOnly Property DiesAtAge As Integer
            Get
                Dim retVal As Integer = ClientDiesAtAge
                If ReportKind = ReportKindEnum.Rpt_SpouseDies Then
                    retVal = SpouseDiesAtAge
                End If
                Return retVal
            End Get
        End Property
        ''' <summary>
        ''' The range includes both ends, and setting the count moves only the end year: with the
        ''' view starting at year Y, a value of 10 makes the end Y+9, and the getter then returns
        ''' 10.
        ''' </summary>
        Public Property NumYearsInView As Integer
            Get
                Return viewEndYear - viewStartYear + 1
            End Get
            Set(ByVal value As Integer)
                viewEndYear = viewStartYear + value - 1
            End Set
        End Property
        Public Sub New()
            ' The viewStartYear initializer has already run by this point, so with MAX_YEARS of 40
            ' the view ends 39 years after the current year.
            viewEndYear = viewStartYear + MAX_YEARS - 1 ' We allow the model to run for n years with our Designer model
            modelStartYear = viewStartYear
            modelEndYear = viewEndYear
            ReportTitleLine1 = ""
            ReportTitleLine2 = ""
            ReportTitleLine3 = ""
            UltraGridColumnFormat = ""
        End Sub

        ''' <summary>
        ''' Every settable property is copied over the constructor's defaults, so the copy matches
        ''' even if MAX_YEARS changed since the source was built.
        ''' </summary>
        Public Function Clone() As ReportOptions
            Dim newobj As New ReportOptions
            newobj.ReportKind = ReportKind
            newobj.ClientDiesAtAge = ClientDiesAtAge
            newobj.SpouseDiesAtAge = SpouseDiesAtAge
            newobj.viewStartYear = viewStartYear
            newobj.viewEndYear = viewEndYear
            newobj.modelStartYear = modelStartYear
            newobj.modelEndYear = modelEndYear
            newobj.ReportTitleLine1 = ReportTitleLine1
            newobj.ReportTitleLine2 = ReportTitleLine2
            newobj.ReportTitleLine3 = ReportTitleLine3
            newobj.UltraGridColumnFormat = UltraGridColumnFormat
            Return newobj
        End Function
        Private Function IClonable_Clone() As Object Implements System.ICloneable.Clone
            Return Me.Clone()
        End Function
    End Class

End Namespace
