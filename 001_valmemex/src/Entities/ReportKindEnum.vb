Namespace Entities
    Public Enum ReportKindEnum
        'NOTE: this enum is used to discriminate between reports - All reports displayed in UI belong
        'to this enum and by convention we have all but the Rpt_Default to list the marriage state (Married, Single,etc) and generally what
        'pieces of info are to be displayed and how they differ between other reports of the same marriage state.
        Rpt_Default = 0
        ''' <summary>
        ''' An unset ReportKindEnum variable holds Rpt_Default, because it is 0.
        ''' </summary>
        Rpt_ClientDies = 1          'First Death
        Rpt_SpouseDies = 2          'Second Death
    End Enum

End Namespace
