' Stand-in for the maker's masterfile record library: the fixed-width text layout that every
' record type in TELTANORSystem.Databases parses and writes.
' A layout is a list of items separated by spaces:
'   Name:width        a field of that many characters
'   Name:width*count  an array field laid out as count consecutive slots of that width
'   Alias=Name        a second name for the slot of Name (no characters of its own)
'   a trailing ~      (e.g. Name:30~) a text field read without its trailing blanks
' String fields keep their text as is (padding included); Decimal and Integer fields are
' right-aligned numbers; Date fields are yyyyMMdd ("00000000" or blank is the zero date).
Imports System.Globalization
Imports System.Reflection

Namespace TELTANORSystem.Databases
    Public NotInheritable Class RecordLayout

        ''' <summary>The record of type T read from fixed-width text (short text reads as blanks).</summary>
        Public Shared Function Parse(Of T As Structure)(str As String, layout As String) As T
            Dim rec As ValueType = New T ' not Object: VB would copy a boxed Object on each call
            Dim text As String = If(str, "")
            Dim pos As Integer = 0
            For Each item As String In Items(layout)
                Dim fld As FieldInfo = GetType(T).GetField(FieldName(item))
                If item.Contains("=") Then
                    fld.SetValue(rec, GetType(T).GetField(item.Split("="c)(1)).GetValue(rec))
                    Continue For
                End If
                Dim width As Integer = SlotWidth(item), count As Integer = SlotCount(item)
                Dim dropBlanks As Boolean = item.EndsWith("~")
                If fld.FieldType.IsArray Then
                    Dim arr As Array = Array.CreateInstance(fld.FieldType.GetElementType, count)
                    For i As Integer = 0 To count - 1
                        arr.SetValue(FromText(Slice(text, pos, width), fld.FieldType.GetElementType, dropBlanks), i)
                        pos += width
                    Next
                    fld.SetValue(rec, arr)
                Else
                    fld.SetValue(rec, FromText(Slice(text, pos, width), fld.FieldType, dropBlanks))
                    pos += width
                End If
            Next
            Return DirectCast(rec, T)
        End Function

        ''' <summary>The record's fixed-width text.</summary>
        Public Shared Function Format(rec As Object, layout As String) As String
            Dim sb As New Text.StringBuilder
            For Each item As String In Items(layout)
                If item.Contains("=") Then Continue For
                Dim fld As FieldInfo = rec.GetType.GetField(FieldName(item))
                Dim width As Integer = SlotWidth(item), count As Integer = SlotCount(item)
                Dim value As Object = fld.GetValue(rec)
                If fld.FieldType.IsArray Then
                    For i As Integer = 0 To count - 1
                        Dim arr As Array = DirectCast(value, Array)
                        sb.Append(ToText(If(arr IsNot Nothing AndAlso i < arr.Length, arr.GetValue(i), Nothing), fld.FieldType.GetElementType, width))
                    Next
                Else
                    sb.Append(ToText(value, fld.FieldType, width))
                End If
            Next
            Return sb.ToString
        End Function

        ''' <summary>The record size in characters.</summary>
        Public Shared Function Size(layout As String) As Integer
            Dim total As Integer = 0
            For Each item As String In Items(layout)
                If Not item.Contains("=") Then total += SlotWidth(item) * SlotCount(item)
            Next
            Return total
        End Function

        Private Shared Function Items(layout As String) As String()
            Return layout.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        Private Shared Function FieldName(item As String) As String
            Return item.Split(":"c, "="c)(0)
        End Function

        Private Shared Function SlotWidth(item As String) As Integer
            Return CInt(item.TrimEnd("~"c).Split(":"c)(1).Split("*"c)(0))
        End Function

        Private Shared Function SlotCount(item As String) As Integer
            Dim parts() As String = item.TrimEnd("~"c).Split("*"c)
            Return If(parts.Length > 1, CInt(parts(1)), 1)
        End Function

        Private Shared Function Slice(text As String, pos As Integer, width As Integer) As String
            If pos >= text.Length Then Return Space(width)
            Return text.Substring(pos, Math.Min(width, text.Length - pos)).PadRight(width)
        End Function

        Private Shared Function FromText(text As String, type As Type, dropBlanks As Boolean) As Object
            If type Is GetType(String) Then Return If(dropBlanks, text.TrimEnd, text)
            Dim t As String = text.Trim
            If type Is GetType(Date) Then
                If t = "" OrElse t.Trim("0"c) = "" Then Return Date.MinValue
                Return Date.ParseExact(t, "yyyyMMdd", CultureInfo.InvariantCulture)
            End If
            If t = "" Then t = "0"
            Return Convert.ChangeType(Decimal.Parse(t, CultureInfo.InvariantCulture), type, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ToText(value As Object, type As Type, width As Integer) As String
            If type Is GetType(String) Then Return CStr(If(value, "")).PadRight(width).Substring(0, width)
            If type Is GetType(Date) Then
                Dim d As Date = If(value Is Nothing, Date.MinValue, CDate(value))
                Return If(d = Date.MinValue, "00000000", d.ToString("yyyyMMdd", CultureInfo.InvariantCulture)).PadRight(width).Substring(0, width)
            End If
            Return Convert.ToString(If(value, 0), CultureInfo.InvariantCulture).PadLeft(width)
        End Function
    End Class
End Namespace
