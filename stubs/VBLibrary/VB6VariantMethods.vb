' Stands in for VBLibrary.VB6VariantMethods: VB6 Variant-level functions (Null, Empty, IsEmpty, IsNull,
' IsObject, Chr, CurDir, DateAdd/DateDiff/DatePart on text or dates), handing on to
' Microsoft.VisualBasic, which reads text dates in the current culture as VB6 read them in the
' system locale.
Namespace Global.VBLibrary

    Public Module VB6VariantMethods

        ''' <summary>VB6 Null (DBNull).</summary>
        Public ReadOnly Property Null6 As Object
            Get
                Return DBNull.Value
            End Get
        End Property

        ''' <summary>VB6 Empty: an uninitialised value (Nothing; as text it is "").</summary>
        Public ReadOnly Property Empty6 As Object
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>VB6 IsEmpty: a variable never given a value (Nothing).</summary>
        Public Function IsEmpty6(ByVal Expression As Object) As Boolean
            Return Plain(Expression) Is Nothing
        End Function

        Public Function IsNull6(ByVal Expression As Object) As Boolean
            Return TypeOf Plain(Expression) Is DBNull
        End Function

        ''' <summary>VB6 IsObject: the value is an object reference (or Nothing), not a plain value.</summary>
        Public Function IsObject6(ByVal Expression As Object) As Boolean
            Return Not TypeOf Expression Is ValueType AndAlso Not TypeOf Expression Is String AndAlso Not TypeOf Expression Is DBNull
        End Function

        Public Function Chr6(ByVal CharCode As Integer) As String
            Return Chr(CharCode)
        End Function

        ''' <summary>VB6 CurDir(drive): the current folder (there are no drives here).</summary>
        Public Function CurDir6(Optional ByVal Drive As String = "") As String
            Return CurDir()
        End Function

        Public Function DateAdd6(ByVal Interval As String, ByVal Number As Double, ByVal DateValue As Object) As Date
            Return DateAdd(Interval, Number, Plain(DateValue))
        End Function

        Public Function DateDiff6(ByVal Interval As String, ByVal Date1 As Object, ByVal Date2 As Object,
                                  Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                                  Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Long
            ' Days as VB6 counts them, from one date's day to the other's whatever their times
            ' (Microsoft.VisualBasic takes whole 24-hour spans: tomorrow's date against now gives 0).
            If Interval = "d" OrElse Interval = "y" Then Return DateDiff(Interval, CDate(Plain(Date1)).Date, CDate(Plain(Date2)).Date, DayOfWeek, WeekOfYear)
            Return DateDiff(Interval, Plain(Date1), Plain(Date2), DayOfWeek, WeekOfYear)
        End Function

        Public Function DatePart6(ByVal Interval As String, ByVal DateValue As Object,
                                  Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                                  Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Integer
            Return DatePart(Interval, Plain(DateValue), DayOfWeek, WeekOfYear)
        End Function

    End Module

End Namespace
