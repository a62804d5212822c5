Option Explicit On


''' <summary>
''' Shared helpers only. Validators return True when an error was found, and mark the control
''' through SetError and ClearError.
''' </summary>
Public Class GUIUtil

    'Types
    Public Enum GuiEventEnum
        DisplayFormData
        BtnSaveClicked
        BtnCancelClicked
        BtnEditClicked
        FormDirtyEvent
    End Enum

#Region "Properties"

    ''' <summary>
    ''' Parsed from Globals.MIN_DATE_ALLOWED on first use with the current culture, then cached for
    ''' the process. Date.Parse throws if that text is not a date.
    ''' </summary>
    Private Shared _MinDateAllowed As Date?
    Shared ReadOnly Property MinDateAllowed() As Date?
        Get
            If Not _MinDateAllowed.HasValue Then
                _MinDateAllowed = Date.Parse(Globals.MIN_DATE_ALLOWED)
            End If
            Return _MinDateAllowed
        End Get
    End Property

    ''' <summary>
    ''' Same lazy parse and cache as MinDateAllowed.
    ''' </summary>
    Private Shared _MaxDateAllowed As Date?
    Shared ReadOnly Property MaxDateAllowed() As Date?
        Get
            If Not _MaxDateAllowed.HasValue Then
                _MaxDateAllowed = Date.Parse(Globals.MAX_DATE_ALLOWED)
            End If
            Return _MaxDateAllowed
        End Get
    End Property

#End Region

#Region "Popups"

    ''' <summary>
    ''' Pop Field help String
    ''' </summary>
    Public Shared Sub PopupFieldHelp(ByVal FieldId As String)

        ' Shown for any FieldId not handled below.
        Dim HelpString As String = "???"

        Select Case FieldId
            Case "Options/Owner"
                HelpString = "Every document has an owner.  By default, the owner is set to be " &
                    "the currently logged in user, which for you is " & System.Environment.UserName & ".  " &
                    "If you don't wantto use that name, then enter the name you want to use." &
                    "This field is most important if you give a VALMEMEXAppDocument to a collegue."

        End Select

        'Create Dialog
        Dim myFieldHelpForm As New FieldHelpForm(HelpString)
        myFieldHelpForm.ShowDialog()


    End Sub

    Public Shared Sub ShowError(msg As String, ex As Exception)

        Dim dialog As New ErrorDialogForm(msg, ex)
        dialog.ShowDialog()

    End Sub

#End Region

#Region "String/DB Conversions"

    ''' <summary>
    ''' Date to MM/dd/yyyy
    ''' </summary>
    Public Shared Function Date2FmtDate(ByVal TheDate As Date) As String
        ' Date.MinValue stands for no date and becomes an empty string. The / in the format is the
        ' culture's date separator, so a culture using dots prints MM.dd.yyyy.
        If TheDate <> Date.MinValue Then
            Return TheDate.ToString("MM/dd/yyyy")
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Boolean to YesNo
    ''' </summary>
    Public Shared Function Db2YesNo(ByVal bool As Boolean) As String
        Dim YesNo As String = "No"
        If bool Then
            YesNo = "Yes"
        End If
        Return YesNo
    End Function

    ''' <summary>
    ''' Convert Yes/No to Boolean
    ''' </summary>
    ''' <param name="YesNoString">Yes or No</param>
    ''' <returns>bool</returns>
    Public Shared Function YesNo2Db(ByVal YesNoString As String) As Boolean
        Dim bool As Boolean = False
        ' Only "yes" or "y", in any case, give True. Nothing throws.
        If YesNoString.ToLower.Equals("yes") Or YesNoString.ToLower.Equals("y") Then bool = True
        Return bool
    End Function

    ''' <summary>
    ''' Pct to String
    ''' </summary>
    Public Shared Function Db2Pct(ByVal TheValue As Double) As String
        Dim s As String
        If TheValue = 0 Then
            ' "P" multiplies by 100 and adds the culture's percent sign, so 0.035 shows as 3.50
            ' with the sign.
            s = TheValue.ToString("P")
        Else
            s = TheValue.ToString("P")
        End If
        Return s
    End Function

    ''' <summary>
    ''' Pct to Double
    ''' </summary>
    ''' <param name="ThePct">a string like: 50 or 50%</param>
    ''' <returns>.5</returns>
    Public Shared Function Pct2Db(ByVal ThePct As String) As Double
        ' Always divides by 100: "50%" and "50" give 0.5, while ".5" gives 0.005. Blank or
        ' unparsable text gives 0; Nothing throws at Replace, before the Try.
        Dim PctVal As Double = 0.0
        ThePct = ThePct.Replace("%", "")
        Try
            If Not ThePct = "" Then
                PctVal = Double.Parse(ThePct)
                PctVal = PctVal / 100
            End If
        Catch ex As Exception
            'do nothing
        End Try
        Return PctVal
    End Function

    ''' <summary>
    ''' The Idea here is that if value not there, add it, otherwise do nothing
    ''' </summary>
    Public Shared Sub AddToDgvCombo(ByVal TheValue As String,
                                 ByVal DgvCombo As DataGridViewComboBoxColumn)

        'See if value is already in the DataGridViewComboBoxColumn
        If DgvCombo.Items.Contains(TheValue) Then
            'do nothing
        Else
            ' Items.Contains uses Equals, so "Yes" and "yes" both get added.
            DgvCombo.Items.Add(TheValue)
        End If

    End Sub

    ''' <summary>Double to Currency</summary>
    Public Shared Function Db2Currency(ByVal TheValue As Double) As String
        ' Uses the culture's currency symbol and its default number of decimals.
        Return TheValue.ToString("C")
    End Function

    ''' <summary>
    ''' Currency$ to Double
    ''' </summary>
    Public Shared Function Currency2Db(ByVal TheValue As String) As Double
        ' Returns 0 for blank, unparsable or out-of-Decimal-range text, so 0 cannot tell an error
        ' from a real zero. NumberStyles.Any lets "$1,250.00" parse under en-US, and "(5)" parse
        ' as -5.
        Dim Currency As Double = 0.0
        Dim noSpaces As String = TheValue.Replace(" ", "")
        If Not noSpaces = "" Then
            Dim currencyStyle As Globalization.NumberStyles = Globalization.NumberStyles.Any
            Try
                Currency = Convert.ToDouble(Decimal.Parse(noSpaces, currencyStyle))
            Catch ex As Exception
                'do nothing
            End Try
        End If
        Return Currency
    End Function

#End Region


#Region "Math Functions"

    ''' <summary>
    ''' Whole years lived as of today. For someone born 15 June, on 14 June the birthday has not
    ''' come yet, so the year difference drops by one. Born 29 Feb, the age rises on 1 March in
    ''' non-leap years.
    ''' </summary>
    Public Shared Function CalcAge(ByVal Dob As DateTime) As Integer
        Dim curDate As DateTime = Now
        Dim age As Integer = curDate.Year - Dob.Year

        'If we've not yet made it to the birth-month this year, or we have but not to the day yet, knock off a year
        If curDate.Month < Dob.Month Or (curDate.Month = Dob.Month And curDate.Day < Dob.Day) Then
            age -= 1
        End If
        Return age
    End Function

    ''' <summary>
    ''' Retgurns Age at some point in the future, based on Dob
    ''' </summary>
    Public Shared Function CalcAgeAt(ByVal AtThisDate As DateTime, ByVal Dob As DateTime) As Integer
        ' Same rule measured against AtThisDate. A date earlier than Dob gives a negative result.
        Dim age As Integer = AtThisDate.Year - Dob.Year

        'If we've not yet made it to the birth-month by the year AtThisDate, or we have but not to the day yet, knock off a year
        If AtThisDate.Month < Dob.Month Or (AtThisDate.Month = Dob.Month And AtThisDate.Day < Dob.Day) Then
            age -= 1
        End If
        Return age
    End Function

    ''' <summary>Used by timeline form to figure out when you would retire</summary>
    ''' <param name="AtAge">What age do you want to retire at?</param>
    ''' <param name="Dob">Your birthday</param>
    ''' <remarks>Will automatically adjust for leap years (and anything else too)</remarks>
    Public Shared Function CalcRetirementDate(ByVal AtAge As Integer, ByVal Dob As DateTime) As DateTime
        ' AddYears keeps month and day, but 29 Feb moves to 28 Feb when the target year is not
        ' leap. Results past year 9999 throw.
        Return Dob.AddYears(AtAge)
    End Function

#End Region

#Region "DataGridViewCol factory"

    ''' <summary>
    ''' Manufacture the Percent column head/style for the Income/Expenses section.
    ''' </summary>
    ''' <returns>A configured Percent column, ready to be added to a DataGridView</returns>
    Public Shared Function MakeDGVNumCol(ByVal Title As String, ByVal ColumnWidth As String, Optional ByVal WantCommas As Boolean = True) As DataGridViewColumn

        Dim dgvCol = New DataGridViewTextBoxColumn()
        Dim dgvColStyle = New DataGridViewCellStyle()

        dgvCol.HeaderText = Title
        dgvColStyle.Alignment = DataGridViewContentAlignment.TopRight
        ' N0 adds group separators and rounds to whole numbers, so 1234.6 shows as 1,235. It
        ' applies only to numeric cell values; strings show as stored.
        If WantCommas Then dgvColStyle.Format = "N0"
        ' Null cells show blank.
        dgvColStyle.NullValue = Nothing
        dgvCol.DefaultCellStyle = dgvColStyle

        ' CInt throws InvalidCastException on non-numeric text and rounds halves to even, so
        ' "120.5" becomes 120.
        dgvCol.Width = CInt(ColumnWidth)

        Return dgvCol
    End Function

    ''' <summary>
    ''' Manufacture the Percent column head/style for the Account Details.
    ''' </summary>
    ''' <returns>A configured Percent column, ready to be added to a DataGridView</returns>
    Public Shared Function MakeDGVPctCol(ByVal Title As String, ByVal ColumnWidth As String) As DataGridViewColumn

        Dim dgvCol = New DataGridViewTextBoxColumn()
        Dim dgvColStyle = New DataGridViewCellStyle()

        dgvCol.HeaderText = Title
        dgvColStyle.Alignment = DataGridViewContentAlignment.TopRight
        ' An empty format shows cell values as stored, so percent text must already be formatted.
        dgvColStyle.Format = ""
        dgvColStyle.NullValue = Nothing
        dgvCol.DefaultCellStyle = dgvColStyle

        dgvCol.Width = CInt(ColumnWidth)

        Return dgvCol
    End Function

    ''' <summary>
    ''' Manufacture the Currency column head/style for the Income/Expenses section.
    ''' </summary>
    ''' <returns>A configured Currency column, ready to be added to a DataGridView</returns>
    Public Shared Function MakeDGVCurrencyCol(ByVal Title As String, ByVal ColumnWidth As String) As DataGridViewColumn

        Dim dgvCol = New DataGridViewTextBoxColumn()
        Dim dgvColStyle = New DataGridViewCellStyle()

        dgvCol.HeaderText = Title
        dgvColStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Whole currency units: 1234.56 shows as $1,235 under en-US.
        dgvColStyle.Format = "C0"
        ' Null cells show an empty string.
        dgvColStyle.NullValue = ""
        dgvCol.DefaultCellStyle = dgvColStyle
        dgvCol.Width = CInt(ColumnWidth)

        Return dgvCol
    End Function

#End Region

#Region "ComboBox Helpers"

    ''' <summary>
    ''' Populate the Retirement Age comboBox. Clears any existing values.  Ensures that it is set to something.
    ''' </summary>
    ''' <param name="comboBox">The combo to be populated</param>
    ''' <param name="StartingAge">The first Age to consider</param>
    Public Shared Sub PopulateYearAgeComboBox(ByVal comboBox As cslib.YearAgeCbo, ByVal StartingAge As Integer)
        'Clear existing values
        comboBox.Items.Clear()
        'Populate values
        comboBox.fill(Now.Year, StartingAge, Globals.MAX_YEARS, False)
    End Sub

#End Region

#Region "Control Validation - % maybe, DateTime, and TextBox sometimes"

    Public Shared Function ValidatePct(TheComboBox As ComboBox,
                               ErrorProvider As ErrorProvider,
                               ReformatFlag As Boolean) As Boolean

        ' Range is 0 to 100 percent inclusive.
        Return ValidatePct2(TheComboBox, ErrorProvider, ReformatFlag, 0, 100)
    End Function

    ''' <summary>Catchall function to edit percent entries.  </summary>
    ''' <param name="TheComboBox">User's percentage text is specified in .text prop</param>
    ''' <param name="ErrorProvider">Standard Win Ctrl</param>
    ''' <param name="ReformatFlag">Should we reformat the .text property after the edit?</param>
    ''' <returns>Yes or No, did we find an error</returns>
    ''' <remarks> Input can come from user typing, so
    ''' 3 =&gt; Error
    ''' 3% =&gt; fine
    ''' 300% =&gt; Error
    ''' 123.456% =&gt; fine
    ''' 3 =&gt; will be changed to 3.00%
    ''' .03 =&gt; will be changed to 3.00%
    '''  Input can come from something that had previously been edited, so earlier in code we called:
    ''' .03.ToString("P") which results in .03 being converted to "3.00%"
    ''' or we might have just read the value from the database, which had been edited before when this function was called
    ''' 
    ''' each if we are doing a round-trip ToString, and the result does not pass tests below, we throw a terminal error
    ''' 
    ''' </remarks>
    Public Shared Function ValidatePct2(TheComboBox As ComboBox,
                           ErrorProvider As ErrorProvider,
                           ReformatFlag As Boolean,
                           MinVal As Double,
                           MaxVal As Double) As Boolean

        ' Starts True, so any path that misses the in-range branch reports an error.
        Dim ErrorDetected As Boolean = True
        Dim PctVal As Double
        Dim PctStr As String = TheComboBox.Text
        PctStr = PctStr.Replace("%", "")
        ' Bounds arrive in percent points and are compared as fractions: 100 becomes 1.0.
        MinVal = MinVal / 100
        MaxVal = MaxVal / 100

        ' Double.TryParse uses the current culture's decimal separator.
        If Double.TryParse(PctStr, PctVal) Then
            'it's not pretty, but we handle a value like "30" or "30%" as 30%, and a value like ".30" as 30%
            If PctVal >= 1 OrElse TheComboBox.Text.Contains("%") Then
                ' Values of 1 or more, and any value with a % sign, are percent points; smaller ones
                ' are fractions. "30" and ".30" both become 0.30, "1" becomes 0.01, "0.50%" becomes
                ' 0.005, and "0.5" stays 0.5, which is 50%.
                PctVal = PctVal / 100
            End If
            ' Both bounds are inclusive.
            If PctVal >= MinVal And PctVal <= MaxVal Then
                ' Text is reformatted only on success, so a bad entry stays for the user to fix.
                If ReformatFlag Then TheComboBox.Text = PctVal.ToString("P")
                TheComboBox.BackColor = Globals.ColorManager.GetBgColor("ComboBox")
                If Not IsNothing(ErrorProvider) Then
                    ErrorProvider.SetError(TheComboBox, Nothing)
                End If
                ErrorDetected = False
            Else
                TheComboBox.BackColor = Globals.ColorManager.GetBgColor("ErrorBackground")
                If Not IsNothing(ErrorProvider) Then
                    ' The message shows the bounds in percent points again.
                    ErrorProvider.SetError(TheComboBox, "Enter a percentage from " & CStr(MinVal * 100) & " to " & CStr(MaxVal * 100))
                End If
            End If
        Else
            TheComboBox.BackColor = Globals.ColorManager.GetBgColor("ErrorBackground")
            If Not IsNothing(ErrorProvider) Then
                ErrorProvider.SetError(TheComboBox, "Enter a percentage from " & CStr(MinVal * 100) & " to " & CStr(MaxVal * 100))
            End If
        End If
        Return ErrorDetected
    End Function

    Public Shared Function ValidateCurrency(TheTextBox As TextBox,
                               ErrorProvider As ErrorProvider,
                               ReformatFlag As Boolean) As Boolean

        Dim ErrorDetected As Boolean = False
        Dim CurrencyVal As Double
        Dim CurrencyStr As String = TheTextBox.Text
        ' Only "$" and "," are stripped, so text with another currency symbol fails. "1250"
        ' reformats to $1,250.00 under en-US.
        CurrencyStr = CurrencyStr.Replace("$", "")
        CurrencyStr = CurrencyStr.Replace(",", "")

        If Double.TryParse(CurrencyStr, CurrencyVal) Then
            If ReformatFlag Then TheTextBox.Text = CurrencyVal.ToString("C2")
            ClearError(TheTextBox, ErrorProvider)
        Else
            SetError(TheTextBox, ErrorProvider, "Enter a valid dollar amount.  For example, 1250, or $1,250.00")
            ErrorDetected = True
        End If
        ' True means an error was found.
        Return ErrorDetected

    End Function

    ''' <summary>
    ''' Force date to be in MM/dd/yyyy
    ''' </summary>
    Public Shared Function ValidateDate(TheTextBox As TextBox,
                           ErrorProvider As ErrorProvider,
                           ReformatFlag As Boolean) As Boolean
        ' Starts True; only a parsed date inside both bounds clears it.
        Dim ErrorDetected As Boolean = True
        Dim D As Date? = String2Date(TheTextBox.Text)
        ' Both bounds are inclusive, and unparsable text fails both checks.
        Dim isValidDate As Boolean() = {D.HasValue AndAlso (D.Value >= MinDateAllowed),
                                        D.HasValue AndAlso (D.Value <= MaxDateAllowed)
                                        }

        If isValidDate(0) AndAlso isValidDate(1) Then
            'The value will be changed to 'fmt' format
            ErrorDetected = False
            TheTextBox.BackColor = Color.White
            If ErrorProvider IsNot Nothing Then
                ErrorProvider.SetError(TheTextBox, Nothing)
            End If
            ' D has a value here, so the conversion to Date for Date2FmtDate cannot fail.
            If ReformatFlag Then TheTextBox.Text = Date2FmtDate(D)
        Else
            SetError(TheTextBox, ErrorProvider, "Enter a date in format MM/DD/YYYY")
            'ReformatFlag=False => user wants error to be left there
        End If

        Return ErrorDetected
    End Function

    Public Shared Function String2Date(ByVal TheDate As String) As Date?
        ' Date MAY be in MM/DD/YYYY, YYYY maybe in YYYY or YY form
        Dim D As Date? = Nothing
        Dim nD As Date
        ' Uses the current culture, so whether 02/03 means the second of March or the third of
        ' February depends on the culture's order.
        If Date.TryParse(TheDate, nD) Then
            D = nD
        End If
        Return D
    End Function

    ''' <summary>Is a string a valid, complete date.</summary>
    ''' <param name="TheDate">The date attempting to be validated.</param>
    ''' <remarks>will return False if passed a 
    ''' partial date</remarks>
    Public Shared Function isDateStringValid(ByVal TheDate As String) As Boolean
        Dim validDate As Boolean = False
        ' Blank or whitespace-only text is rejected before parsing. Nothing throws at Trim.
        If TheDate.Trim.Length > 0 Then
            Dim d As Date? = String2Date(TheDate)
            If d.HasValue Then
                validDate = True
            End If
        End If
        Return validDate
    End Function

    Public Shared Function String2Year(ByVal TheYear As String) As Integer
        Dim i As Integer = 0
        ' Two-digit pivot: 0-19 go to 2000-2019 and 20-99 to 1920-1999, so "19" gives 2019 and
        ' "20" gives 1920. Negative numbers are below 100 too and get shifted the same way. Values
        ' of 100 and up come back unchanged, and unparsable text gives 0.
        If Integer.TryParse(TheYear, i) AndAlso i < 100 Then
            If i < 20 Then
                i = i + 2000
            Else
                i = i + 1900
            End If
        End If
        Return i
    End Function

    Public Shared Function String2FmtDate(ByVal TheDate As String) As String
        Dim s As String = TheDate
        Dim d As Date = Nothing
        ' Unparsable text comes back exactly as given.
        If Date.TryParse(TheDate, d) Then
            s = Date2FmtDate(d)
        End If
        Return s
    End Function

    ''' <summary>
    ''' Set case.  Restrict input to Yes and No only.  Make error go away.
    ''' </summary>
    Public Shared Function ValidateYesNo(TheComboBox As ComboBox,
                           ErrorProvider As ErrorProvider,
                           ReformatFlag As Boolean) As Boolean
        Dim ErrorDetected As Boolean = False
        Dim TheText As String = TheComboBox.Text
        ' Only the first letter counts, so "nope" becomes No and "yellow" becomes Yes. Empty text
        ' is an error.
        If TheText.ToLower.StartsWith("y") Then
            'The value will be changed to 'Yes'
            If ReformatFlag Then
                TheComboBox.Text = "Yes"
                ' Selecting the whole word lets the next keystroke replace it.
                TheComboBox.SelectionStart = 0
                TheComboBox.SelectionLength = TheComboBox.Text.Length
            End If
            TheComboBox.BackColor = Color.White
            If ErrorProvider IsNot Nothing Then
                ErrorProvider.SetError(TheComboBox, Nothing)
            End If
        ElseIf TheText.ToLower.StartsWith("n") Then
            'The value will be changed to 'No'
            If ReformatFlag Then
                TheComboBox.Text = "No"
                TheComboBox.SelectionStart = 0
                TheComboBox.SelectionLength = TheComboBox.Text.Length
            End If
            ClearError(TheComboBox, ErrorProvider)
        Else
            SetError(TheComboBox, ErrorProvider, "Enter Yes or No")
            ErrorDetected = True
            'ReformatFlag=False => user wants error to be left there
        End If
        Return ErrorDetected
    End Function

    ''' <summary>
    ''' Returns true if error detected
    ''' </summary>
    Public Shared Function ValidateComboBox(ByVal TheComboBox As ComboBox,
                           ByVal ErrorProvider As ErrorProvider,
                               ByVal ReformatFlag As Boolean) As Boolean
        ' Starts True; only a case-insensitive match with an item clears it.
        Dim ErrorDetected As Boolean = True
        Dim Comma As String = ""
        Dim SelectListString As String = ""
        Dim TheText As String = TheComboBox.Text
        ' Empty text never matches, so it is reported as an error.
        If TheText.Length > 0 Then 'this should always be true, but just in case we'll put in this test in
            For Each Item In TheComboBox.Items
                ' Compares against each item's ToString, ignoring case. If several items match,
                ' the last one sets the text.
                If TheText.ToLower = Item.ToString.ToLower Then
                    ErrorDetected = False
                    If ReformatFlag Then
                        TheComboBox.Text = Item.ToString
                        'Shouldnt need to do this, it should happen automatically.
                        'This error message is right -- as far as I can tell the System tries to do the text selection
                        'after my code runs which means that I can't set the selection and have it take.
                        'DON'T set selection start or length if control does not have focus
                        If TheComboBox.Focused Then
                            TheComboBox.SelectionStart = 0
                            TheComboBox.SelectionLength = Item.ToString.Length
                        End If
                    End If
                End If
            Next
        End If

        If Not ErrorDetected Then
            ClearError(TheComboBox, ErrorProvider)
        Else
            ErrorDetected = True
            SelectListString = "Enter a valid value.  For example "
            ' The message lists every item, so a long list gives a long message.
            For Each Item In TheComboBox.Items
                SelectListString = SelectListString & Comma & Item
                Comma = ", "
            Next
            SelectListString = SelectListString & "."
            SetError(TheComboBox, ErrorProvider, SelectListString)
        End If
        Return ErrorDetected
    End Function

    Public Shared Function ValidateRetirementAge(ByVal TheComboBox As ComboBox,
                           ByVal ErrorProvider As ErrorProvider,
                               ByVal ReformatFlag As Boolean)
        ' Accepts 21 to 150 inclusive.
        Return ValidateInteger(TheComboBox, ErrorProvider, ReformatFlag, 21, 150)
    End Function

    Public Shared Function ValidateAgeOfDeath(ByVal TheComboBox As ComboBox,
                           ByVal ErrorProvider As ErrorProvider,
                               ByVal ReformatFlag As Boolean)
        ' Accepts 1 to 150 inclusive.
        Return ValidateInteger(TheComboBox, ErrorProvider, ReformatFlag, 1, 150)
    End Function

    Public Shared Function ValidateInteger(TheComboBox As ComboBox,
                           ErrorProvider As ErrorProvider,
                           ReformatFlag As Boolean,
                           Optional ByVal LowerBound As Integer = Integer.MinValue,
                           Optional ByVal UpperBound As Integer = Integer.MaxValue) As Boolean
        Dim ErrorDetected As Boolean = True
        ' IsNumeric accepts text such as "12.5" that Integer.TryParse rejects. TryParse then
        ' leaves Val at 0, and 0 is what gets range-checked.
        If IsNumeric(TheComboBox.Text) Then
            Dim Val As Integer = -1
            Integer.TryParse(TheComboBox.Text, Val)
            ' Both bounds are inclusive.
            If Val < LowerBound Then
                ErrorDetected = True
                SetError(TheComboBox, ErrorProvider, "Enter a number from " & CStr(LowerBound) & " to " & CStr(UpperBound))
            ElseIf Val > UpperBound Then
                ErrorDetected = True
                SetError(TheComboBox, ErrorProvider, "Enter a number from " & CStr(LowerBound) & " to " & CStr(UpperBound))
            Else
                ErrorDetected = False
                If Not IsNothing(ErrorProvider) Then
                    ClearError(TheComboBox, ErrorProvider)
                End If
            End If
        Else
            ErrorDetected = True
            SetError(TheComboBox, ErrorProvider, "Enter a valid number.  For example, 1, 33, 123")
        End If
        Return ErrorDetected
    End Function


    ''' <summary>
    ''' check to see if any on this form has caught an error
    ''' </summary>
    ''' <param name="TheForm">Form to be checked, which includes a subform.  Always pass "Me"</param>
    Public Shared Function AnyErrorsOnForm(ByVal TheForm As Control,
                                  ByVal TheErrorProvider As ErrorProvider) As Boolean
        Dim ErrorsFound As Boolean = False
        Dim ErrorCount As Integer = NumErrorsOnForm(TheForm, TheErrorProvider)
        If ErrorCount > 0 Then
            ErrorsFound = True
        End If
        Return ErrorsFound
    End Function

    ''' <summary>Count number of errors on form</summary>
    Public Shared Function NumErrorsOnForm(ByVal TheForm As Control,
                                  ByVal TheErrorProvider As ErrorProvider) As Integer
        Dim ChildControl As Control

        Dim NumErrors As Integer = 0

        'TheForm
        For Each ChildControl In TheForm.Controls
            ' Mono's ErrorProvider adds an icon window beside each control it is asked about;
            ' asking about that window would add another, without end.
            If ChildControl.GetType().DeclaringType Is GetType(ErrorProvider) Then Continue For
            ' A control with children is searched instead of checked, so an error set on a panel
            ' or group box itself is not counted. TheErrorProvider must not be Nothing here.
            ' An empty tab page is searched too: Mono cannot put an icon window in a tab control.
            If ChildControl.HasChildren OrElse TypeOf ChildControl Is TabPage Then
                NumErrors = NumErrors + NumErrorsOnForm(ChildControl, TheErrorProvider)
            Else
                ' Len of Nothing is 0, so a control with no error text counts as clean.
                If Len(TheErrorProvider.GetError(ChildControl)) > 0 Then
                    NumErrors = NumErrors + 1
                End If
            End If
        Next
        Return NumErrors
    End Function

    Public Shared Function isRetirementAgeValid(ByVal TheRetirementAge As String) As Boolean
        Dim ageIsValid As Boolean = False
        Dim age As Integer
        ' Any integer passes, with no range check: "-5" passes, "65.5" fails.
        If Integer.TryParse(TheRetirementAge, age) Then
            ageIsValid = True
        End If
        Return ageIsValid
    End Function

    ''' <summary>
    ''' This Form overload is chosen over the Control one when a Form is passed; both count errors
    ''' the same way.
    ''' </summary>
    Public Shared Function AnyErrorsOnForm(ByVal TheForm As Form,
                                  ByVal TheErrorProvider As ErrorProvider) As Boolean
        Dim ErrorsFound As Boolean = False
        Dim ErrorCount As Integer = NumErrorsOnForm(TheForm, TheErrorProvider)
        If ErrorCount > 0 Then
            ErrorsFound = True
        End If
        Return ErrorsFound
    End Function

    Public Shared Sub ClearError(ByVal TheControl As Control, ByVal TheErrorProvider As ErrorProvider)
        If Not IsNothing(TheErrorProvider) Then
            TheErrorProvider.SetError(TheControl, Nothing)
        End If
        ' Restores the control's normal colors from the color manager rather than a fixed color.
        Globals.ColorManager.ApplyStyleToOneControl(TheControl)
    End Sub

    Public Shared Sub SetError(ByVal TheControl As Control, ByVal TheErrorProvider As ErrorProvider, ByVal TheMessage As String)
        ' Colors are applied even when no ErrorProvider is given.
        TheControl.BackColor = Globals.ERROR_BG_COLOR
        TheControl.ForeColor = Globals.ERROR_FG_COLOR
        If Not IsNothing(TheErrorProvider) Then TheErrorProvider.SetError(TheControl, TheMessage)
    End Sub

    ''' <summary>
    ''' Simple check of an e-mail address: name characters, an @, then domain characters
    ''' </summary>
    ''' <returns>True or False</returns>
    Public Shared Function IsValidEmailAddress(ByVal TheEmailAddress As String) As Boolean
        ' Needs one @ with at least one allowed character on each side. No dot is required after
        ' the @, so "a@b" passes. IgnoreCase lets A-Z cover lower case, and Nothing throws.
        Dim rgx As New System.Text.RegularExpressions.Regex("^[A-Z0-9._%+-]+@[A-Z0-9.-]+$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Return rgx.IsMatch(TheEmailAddress)
    End Function


#End Region

#Region "File Name Manipulation"

    ''' <summary>
    ''' Hide the extension from the user.  Keep track internally.
    ''' </summary>
    Public Shared Function ClientNameToFilename(ByVal ClientName As String) As String
        ' Returns the name unchanged.
        Return ClientName
    End Function

    ''' <summary>
    ''' Display the Client name, not the file name
    ''' </summary>
    Public Shared Function FilenameToClientName(ByVal Filename As String) As String
        Return Filename
    End Function

    Public Shared Sub CreateDirIfNecessary(ByVal TheDirPath As String)
        ' File.Exists is False for a directory, so CreateDirectory runs whenever the path is not a
        ' file. It does nothing if the directory already exists.
        If Not System.IO.File.Exists(TheDirPath) Then
            System.IO.Directory.CreateDirectory(TheDirPath)
        End If
    End Sub

#End Region


#Region "Database Helpers"


    ''' <summary>
    ''' Generate a unique ID (long) that is sortable, down to the millisecond
    ''' </summary>
    Public Shared Function GenUniqId() As Long
        ' Gives 17 digits, well below the 19 of Long.MaxValue. UTC keeps daylight-saving changes
        ' from reordering IDs.
        Dim s As String = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
        Dim l As Long = Long.Parse(s)
        ' Delay 1 ms.
        System.Threading.Thread.Sleep(1)
        ' The sleep above makes back-to-back calls on one thread read a later millisecond.
        Return l
    End Function

#End Region

End Class
