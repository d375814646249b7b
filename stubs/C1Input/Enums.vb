' Stand-in for the enums and format sub-objects of the ComponentOne input library (C1.Win.C1Input)
' that the designer files in src/ set. Written from those callers; only the values they name.
Namespace C1.Win.C1Input

    ''' <summary>Look of the input controls; accepted, no behaviour.</summary>
    Public Enum VisualStyle
        Office2007Blue
        Office2010Blue
    End Enum

    ''' <summary>How a date edit shows its value. Values not named here (the designer files also write
    ''' CType(18, FormatTypeEnum)) show as a short date.</summary>
    Public Enum FormatTypeEnum
        ShortDate
        LongDate
        GeneralDate
        CustomFormat
    End Enum

    ''' <summary>Which settings a format object takes from its control; accepted, no behaviour.</summary>
    <Flags>
    Public Enum FormatInfoInheritFlags
        NullText = 1
        CustomFormat = 2
        EmptyAsNull = 4
        TrimStart = 8
        TrimEnd = 16
        CalendarType = 32
        DateFormat = 64
        AllowSpinLoop = 128
        DateFormatString = 256
        AutoOmitTimeZeroInfo = 512
    End Enum

    ''' <summary>Vertical placement of the text; accepted, no behaviour.</summary>
    Public Enum VerticalAlignEnum
        Top
        Middle
        Center
    End Enum

    ''' <summary>The display or edit format of a date edit (DisplayFormat / EditFormat). FormatType,
    ''' once set, overrides the FormatType of the control; Inherit is accepted.</summary>
    Public Class FormatInfo
        Private ReadOnly Owner As C1DateEdit
        Private mFormatType As FormatTypeEnum
        Private mIsSet As Boolean

        Friend Sub New(Owner As C1DateEdit)
            Me.Owner = Owner
        End Sub

        Public Property FormatType As FormatTypeEnum
            Get
                Return If(mIsSet, mFormatType, Owner.FormatType)
            End Get
            Set(value As FormatTypeEnum)
                mFormatType = value
                mIsSet = True
                Owner.ShowValue()
            End Set
        End Property

        Public Property Inherit As FormatInfoInheritFlags

        ''' <summary>The .NET date format string for FormatType.</summary>
        Friend ReadOnly Property Pattern As String
            Get
                Select Case FormatType
                    Case FormatTypeEnum.LongDate : Return "D"
                    Case FormatTypeEnum.GeneralDate : Return "G"
                    Case Else : Return "d"
                End Select
            End Get
        End Property
    End Class

    ''' <summary>The drop-down calendar settings of a date edit (Calendar): Font and ShowToday apply
    ''' to the calendar that Alt+Down or F4 opens; the styles are accepted.</summary>
    Public Class DropDownCalendar
        Public Property Font As Font
        Public Property ShowToday As Boolean = True
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

    ''' <summary>The drop-down calculator settings of a numeric edit (Calculator); accepted, no behaviour.</summary>
    Public Class DropDownCalculator
        Public Property BackColor As Color
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

End Namespace
