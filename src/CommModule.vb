''' <summary>
''' Shared helpers that work on their own rather than through each other. They convert date strings
''' between a slash-separated display form and an eight-character year-month-day form. They also
''' divide without failing on zero, shift character codes to encode and decode text and passwords,
''' and cut out the text between two markers. GetProp reads per-branch settings from the adconfig
''' table through GetData with the company connection globals. PickTodayDate stores the current time
''' in the shared sTodayDate.
''' </summary>
Module CommModule
    Dim mQuery As String
#Region "Date Conversions"
    ''' <summary>
    ''' Reorders by fixed character positions, so input must be zero-padded: for a format starting
    ''' "DD", characters 7-10, 4-5 and 1-2 become year, month and day; otherwise characters 1-2 are
    ''' read as the month.
    ''' </summary>
    Function dtos(ByVal m_date As String, ByVal dt_format As String) As String
        If Mid(dt_format, 1, 2).ToUpper = "DD" Then
            dtos = Mid(m_date, 7, 4) & Mid(m_date, 4, 2) & Mid(m_date, 1, 2)
        Else
            dtos = Mid(m_date, 7, 4) & Mid(m_date, 1, 2) & Mid(m_date, 4, 2)
        End If
    End Function

    ''' <summary>
    ''' Inverse of dtos: expects eight characters in year, month, day order and inserts slashes,
    ''' putting the day first only when the format starts with "DD".
    ''' </summary>
    Function stod(ByVal m_date As String, ByVal dt_format As String) As String
        If Mid(dt_format, 1, 2).ToUpper = "DD" Then
            stod = Mid(m_date, 7, 2) & "/" & Mid(m_date, 5, 2) & "/" & Mid(m_date, 1, 4)
        Else
            stod = Mid(m_date, 5, 2) & "/" & Mid(m_date, 7, 2) & "/" & Mid(m_date, 1, 4)
        End If
    End Function
#End Region
#Region "Numeric Conversions"
    Public Function calcDiv(ByVal f_numeric1 As Double, ByVal f_numeric2 As Double) As Double
        Dim value As Double
        ' A zero on either side returns 0, e.g. calcDiv(10, 0) is 0 rather than infinity.
        If f_numeric1 <> 0 And f_numeric2 <> 0 Then
            value = f_numeric1 / f_numeric2
        Else
            value = 0
        End If
        Return value
    End Function
#End Region

#Region "Text Conversions"
    ''' <summary>
    ''' Subtracts 10 from each character code, reversing EncText character by character.
    ''' </summary>
    Function DecText(ByVal mtext) As String
        Dim i As Integer, mLen As Integer, decodedText As String = ""
        mLen = mtext.ToString.Length()
        For i = 1 To mLen
            decodedText = decodedText & Chr(Asc(Mid(mtext, i, 1)) - 10)
        Next
        Return decodedText
    End Function

    ''' <summary>
    ''' Adds 10 to each character code; DecText reverses the shift.
    ''' </summary>
    Function EncText(ByVal mtext) As String
        Dim i As Integer, mLen As Integer, encodedText As String = ""
        mLen = mtext.ToString.Length()
        For i = 1 To mLen
            encodedText = encodedText & Chr(Asc(Mid(mtext, i, 1)) + 10)
        Next
        Return encodedText
    End Function

    ''' <summary>
    ''' Upper-cases each character before adding 1 to its code, so letter case is not kept.
    ''' </summary>
    Public Function EncPwd(ByVal m_pwd) As String
        Dim i As Integer, mLen As Integer, encryptpwd As String = ""
        mLen = Len(m_pwd)
        For i = 1 To mLen
            encryptpwd = encryptpwd & Chr(Asc(UCase(Mid(m_pwd, i, 1))) + 1)
        Next
        Return encryptpwd
    End Function

    ''' <summary>
    ''' Upper-cases each character and subtracts 1 from its code.
    ''' </summary>
    Public Function DecPwd(ByVal m_pwd) As String
        Dim i As Integer, mLen As Integer, decryptpwd As String = ""
        mLen = Len(m_pwd)
        For i = 1 To mLen
            decryptpwd = decryptpwd & Chr(Asc(UCase(Mid(m_pwd, i, 1))) - 1)
        Next
        Return decryptpwd
    End Function
#End Region

#Region "Parameters"
    Sub PickTodayDate()
        sTodayDate = Now
    End Sub

    ''' <summary>
    ''' Loads the whole adconfig table on every call and returns the value of the first row whose
    ''' branch code matches and whose propname equals the upper-cased name, so stored names must be
    ''' upper case to match; an empty string means no match.
    ''' </summary>
    Public Function GetProp(ByVal bran_code As Decimal, ByVal prop_name As String) As String
        Dim dtprops As DataTable, props As String = ""
        Dim i As Integer
        dtprops = GetData(dsnCompType, dsnCompStr, "select * from adconfig")
        For i = 0 To dtprops.Rows.Count - 1
            If bran_code = Val(dtprops.Rows(i)("brancode")) And UCase(prop_name) = dtprops.Rows(i)("propname") Then
                props = dtprops.Rows(i)("propvalue")
                Exit For
            End If
        Next
        Return props
    End Function
#End Region

#Region "Text Division"
    ''' <summary>
    ''' Returns the text between the first start marker and the next end marker after it, matching
    ''' case-insensitively; e.g. "ID=42;" with "ID=" and ";" gives "42".
    ''' </summary>
    Function GetElement(ByVal m_string As String, ByVal m_elementfm As String, ByVal m_elementto As String) As String
        Dim position As Decimal, length As Decimal, position1 As Decimal, m_element As String
        If IsDBNull(m_string) Or IsDBNull(m_elementfm) Or IsDBNull(m_elementto) Then Return ""
        ' Blank arguments, or a string no longer than the start marker, return an empty string.
        If Len(Trim(m_string)) <= 0 Or Len(Trim(m_elementfm)) <= 0 Or Len(Trim(m_elementto)) <= 0 Then Return ""
        If Len(Trim(m_string)) <= Len(Trim(m_elementfm)) Then Return ""
        If UCase(m_string).Contains(UCase(m_elementfm)) Then
            position = 0 : position = m_string.ToUpper.IndexOf(UCase(m_elementfm))
            ' IndexOf is zero-based and Mid is one-based, hence the extra 1: position becomes the
            ' one-based index of the first character after the marker, 4 in the example.
            position = position + Len(m_elementfm) + 1
            ' Searching from that character's zero-based index makes the end marker's zero-based
            ' index equal the one-based index of the last wanted character, so length is 5 - 4 + 1
            ' = 2.
            position1 = 0 : position1 = m_string.ToUpper.IndexOf(UCase(m_elementto), CInt(position) - 1)
            length = (position1 - position) + 1
            ' A missing end marker gives -1, fails this test and returns an empty string.
            If position1 >= position Then
                m_element = "" : m_element = Mid(m_string, position, length)
                Return m_element
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function
#End Region

End Module
