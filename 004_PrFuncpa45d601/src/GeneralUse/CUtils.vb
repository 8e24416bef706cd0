' Shared helpers for message display, dictionary table access and hex conversion. FrameMessage
' translates "$"-prefixed keys through the private dictionary before showing a box, and GetTable
' and GetValueList use it to report a missing file or an exception. GetValueList loads a table
' from the data-model XML under the application path and flattens it into "key:value;..." text.
' ValueListToArray and GetKeyValueList split that text again. The hex helpers work on two-digit
' byte pairs, and RotateHexString reverses the byte order for least-significant-first data.
Imports MIDETRA.DTM.PrivateFunctions
Imports IXRIRIO.TurboDataSet
Imports System.Windows.Forms

Namespace GeneralUse
Friend Class CUtils
  ''' <summary>
  ''' Shows the exception directly through the environment, without translation. Both caption and
  ''' message name the reflected type and the method. The message also adds the executing assembly,
  ''' the exception source and the exception message.
  ''' </summary>
  Friend Shared Sub ShowException(ByVal a_MethodBase As System.Reflection.MethodBase, ByVal ex As System.Exception, ByVal a_env As IAppEnvironment)

    Dim caption As String = "Exception occured in " & a_MethodBase.ReflectedType.ToString & "." & a_MethodBase.Name
    Dim message As String = "Exception occured in " & vbNewLine _
                            & "Assembly: " & System.Reflection.Assembly.GetExecutingAssembly.ToString & vbNewLine _
                            & "Function: " & a_MethodBase.ReflectedType.ToString & "." & a_MethodBase.Name & vbNewLine _
                            & "Exception Source: " & ex.Source & vbNewLine _
                            & "Exception Message: " & ex.Message
    a_env.ShowMessage(message, caption, MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

  End Sub

  ''' <summary>
  ''' Loads the private dictionary and translates into the environment's language on each call. A
  ''' message or caption starting with "$" is a dictionary key, looked up without the "$", and any
  ''' other text is shown as given. Returns the button the user chose.
  ''' </summary>
  Friend Shared Function FrameMessage(ByVal a_env As IAppEnvironment, _
                 ByVal a_Message As String, _
                 ByVal a_Caption As String, _
                 ByVal a_Btns As MessageBoxButtons, _
                 ByVal a_Icon As MessageBoxIcon, _
                 ByVal a_defaultBtn As MessageBoxDefaultButton _
             ) As DialogResult
    Dim Translator As New JALDETO.GUI.CJaldetoPrivateGUITranslator(a_env)
    Translator.AddDictionaryFile(CLibTypes.PRIVATE_DICTIONARY_FILE_NAME)
    Translator.RunTranslation(a_env.Language)

    If a_Message.StartsWith("$") Then a_Message = Translator.GetEntry(a_Message.Remove(0, 1))

    If a_Caption.StartsWith("$") Then a_Caption = Translator.GetEntry(a_Caption.Remove(0, 1))

    Return a_env.ShowMessage(a_Message, a_Caption, a_Btns, a_Icon, a_defaultBtn)
  End Function

  Friend Shared Function GetTable(ByVal a_FileName As String, ByVal a_TableName As String, ByVal a_env As IAppEnvironment) As CTurboDataTable
    ' The file must lie in the XMLData folder under the application path. When it is missing, a
    ' warning with the full path is shown and Nothing is returned, so callers must check for
    ' Nothing.
    Dim FileAndPath As String = a_env.AppPath & "\XMLData\" & a_FileName
    Dim DataSet As New CTurboDataSet

    If System.IO.File.Exists(FileAndPath) Then
      DataSet.readXml(FileAndPath)
    Else
      FrameMessage(a_env, "File not found! - " & FileAndPath, "$cpt_ESK4FlowDTM", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
      Return Nothing
    End If

    Return DataSet.getTable(a_TableName)
  End Function

  ''' <summary>
  ''' Locates the row whose key column holds a_key and returns the item column of that row. When no
  ''' row matches, String.Empty is returned.
  ''' </summary>
  Public Shared Function GetItem(ByVal a_Table As CTurboDataTable, ByVal a_ItemCol As String, ByVal a_KeyCol As String, ByVal a_key As String) As String
    Dim RowIndex As Integer = a_Table.findRowIndex(a_Table.indexOfColumn(a_KeyCol), a_key)

    If RowIndex <> -1 Then
      Return a_Table.getItem(a_ItemCol, RowIndex)
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Flattens every row into "name1:name2" pairs joined by ";", so two rows give "a:x;b:y" once the
  ''' trailing separator is removed. A missing file gives the empty string. Any exception is shown
  ''' in a box and also gives the empty string.
  ''' </summary>
  Friend Shared Function GetValueList(ByVal a_TableName As String, ByVal a_Name1 As String, ByVal a_Name2 As String, ByVal a_env As IAppEnvironment) As String
    Dim valueListStr As String = String.Empty
    Try
      Dim Table As CTurboDataTable = GetTable(CLibTypes.DATA_MODEL_DICTIONARY_FILE_NAME & ".xml", a_TableName, a_env)
      If Not IsNothing(Table) Then
        For i As Integer = 0 To Table.getRowCount - 1
          valueListStr &= Table.getItem(a_Name1, i) & ":" & Table.getItem(a_Name2, i) & ";"
        Next
        ' A table without rows gives the empty list.
        If valueListStr.Length > 0 Then valueListStr = valueListStr.Remove(valueListStr.Length - 1, 1)
      End If
      Return valueListStr
    Catch ex As System.Exception
      FrameMessage(a_env, ex.Message, ex.Source, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Splits a "key:value;..." list into an n-by-2 array and keeps only the text between the first
  ''' and second colon as the value, so "a:b:c" yields ("a","b"). Any entry without a colon,
  ''' including an empty input, makes the index fail, and Nothing is returned through Ausgang.
  ''' </summary>
  Friend Shared Function ValueListToArray__Old(ByVal a_VList As String) As String(,)
    Dim Result, ResultTemp As String(,)
    Dim tempStr1, tempStr2 As String()
    Dim i As Integer

    Try
      tempStr1 = Split(a_VList, ";")
      tempStr2 = New String(1) {}
      ReDim Result(tempStr1.Length - 1, 1)

      For i = 0 To tempStr1.Length - 1
        tempStr2 = Split(tempStr1(i), ":")
        Result(i, 0) = tempStr2(0)
        Result(i, 1) = tempStr2(1)
      Next
    Catch
      ResultTemp = Nothing
      GoTo Ausgang
    End Try

    Return Result

Ausgang:
    Return ResultTemp
  End Function

  ''' <summary>
  ''' Same split as ValueListToArray__Old, but the value is everything after the first colon, so
  ''' "a:b:c" yields ("a","b:c"). An entry without a colon, including an empty input, makes Remove
  ''' exceed the string, and Nothing is returned.
  ''' </summary>
  Friend Shared Function ValueListToArray(ByVal a_VList As String) As String(,)
    Dim Result, ResultTemp As String(,)
    Dim tempStr1, tempStr2 As String()
    Dim i As Integer

    Try
      tempStr1 = Split(a_VList, ";")
      tempStr2 = New String(1) {}
      ReDim Result(tempStr1.Length - 1, 1)

      For i = 0 To tempStr1.Length - 1
        tempStr2 = Split(tempStr1(i), ":")
        Result(i, 0) = tempStr2(0)
        Result(i, 1) = tempStr1(i).Remove(0, tempStr2(0).Length + ":".Length)
      Next
    Catch
      ResultTemp = Nothing
      GoTo Ausgang
    End Try

    Return Result

Ausgang:
    Return ResultTemp
  End Function

  ''' <summary>
  ''' Expects a table sorted in ascending order. A value below the first or above the last entry is
  ''' clamped to that end. Otherwise the nearer of the two enclosing entries is chosen, and a tie
  ''' goes to the higher one: in {1, 2, 5} the value 3 gives 2 and 3.5 gives 5.
  ''' </summary>
  Friend Shared Function ExtractNearestValueFromTable(ByVal a_Table() As Double, ByVal a_Val As Double) As Double
    Dim Result As Double

    If a_Val < a_Table(0) Then
      Result = a_Table(0)
    ElseIf a_Val > a_Table(a_Table.Length - 1) Then
      Result = a_Table(a_Table.Length - 1)
    Else
      For iCnt As Integer = 0 To a_Table.Length - 2
        If (a_Val >= a_Table(iCnt)) And (a_Val <= a_Table(iCnt + 1)) Then
          Dim differenceToLowValue As Double = Math.Abs(a_Val - a_Table(iCnt))
          Dim differenceToHighValue As Double = Math.Abs(a_Table(iCnt + 1) - a_Val)

          If differenceToLowValue < differenceToHighValue Then
            Result = a_Table(iCnt)
          Else
            Result = a_Table(iCnt + 1)
          End If

          Exit For
        End If
      Next
    End If

    If Result = 0 Then
      Result = a_Table(a_Table.Length - 1)
    End If
    Return Result
  End Function

  ''' <summary>
  ''' Clamps to plus or minus Single.MaxValue before converting, so 1E+40 becomes Single.MaxValue
  ''' instead of infinity.
  ''' </summary>
  Friend Shared Function AdjustDoubleToSingle(ByVal a_Dbl As Double) As Single

    If a_Dbl > Single.MaxValue Then a_Dbl = Single.MaxValue
    If a_Dbl < -Single.MaxValue Then a_Dbl = -Single.MaxValue

    Return CSng(a_Dbl)
  End Function

  ''' <summary>
  ''' Accepts only an even number of characters, each 0-9 or a-f in either case. An empty string
  ''' passes.
  ''' </summary>
  Friend Shared Function IsValidHexString(ByVal a_str As String) As Boolean
    If a_str.Length Mod 2 <> 0 Then Return False
    a_str = a_str.ToLower()
    For iCnt As Integer = 0 To a_str.Length - 1
      Dim c As String = a_str.Substring(iCnt, 1)
      If (c >= "0") AndAlso (c <= "9") Then
      ElseIf (c >= "a") AndAlso (c <= "f") Then
      Else
        Return False
      End If
    Next
    Return True
  End Function

  ''' <summary>
  ''' Reverses the order of two-character byte pairs, so "A1B2C3" becomes "C3B2A1". This converts
  ''' between most-significant-first and least-significant-first order. The input is expected to
  ''' have an even length.
  ''' </summary>
  Friend Shared Function RotateHexString(ByVal a_str As String) As String
    Dim s As String = ""
    For iCnt As Integer = a_str.Length - 2 To 0 Step -2
      s &= a_str.Substring(iCnt, 2)
    Next
    Return s
  End Function

  ''' <summary>
  ''' Least-significant-first input is rotated to most-significant-first before conversion, so
  ''' "3412" is read as "1234".
  ''' </summary>
  Friend Shared Function GetLongFromHex(ByVal a_Hex As String, ByVal a_MSB_First As Boolean) As Long
    If a_MSB_First = False Then
      a_Hex = RotateHexString(a_Hex)
    End If
    Dim x As New LANTAVIA.DTM.Comm_PB.BMCP.CHexString(a_Hex)
    Dim l As Long
    x.ConvertToNumber(l)
    Return l
  End Function

  ''' <summary>
  ''' Trims or zero-pads the converter's hex text to a_StrLen digits and keeps the low-order end.
  ''' "ABCDEF" at length 4 gives "CDEF", and "1234" at length 8 gives "00001234".
  ''' Least-significant-first then turns the latter into "34120000".
  ''' </summary>
  Friend Shared Function GetHexFromLong(ByVal a_Long As Long, ByVal a_StrLen As Integer, ByVal a_MSB_First As Boolean) As String
    Dim x As New LANTAVIA.DTM.Comm_PB.BMCP.CHexString
    x.ConvertFromNumber(a_Long, 0)
    Dim s As String = x.Value
    If s.Length >= a_StrLen Then
      s = s.Remove(0, s.Length - a_StrLen)
    Else
      Dim zeros As String = "00000000000000000000000000000000".Substring(0, a_StrLen - s.Length)
      s = zeros & s
    End If
    If a_MSB_First = False Then
      s = RotateHexString(s)
    End If
    Return s
  End Function

  ''' <summary>
  ''' Maps one hex digit in either case to a value from 0 to 15. Any other character gives 0.
  ''' </summary>
  Private Shared Function DecodeNibble(ByVal a_c As Char) As Byte
    '  Deklaration
    Dim l_byte As Byte
    l_byte = 0
    Try
      Select Case a_c
        Case "0"c To "9"c : l_byte = AscW(a_c) - AscW("0"c)
        Case "A"c To "F"c : l_byte = AscW(a_c) - AscW("A"c) + 10
        Case "a"c To "f"c : l_byte = AscW(a_c) - AscW("a"c) + 10
        Case Else
          Return 0
      End Select
      Return l_byte
    Catch ex As Exception
      Return l_byte
    End Try
  End Function

  ''' <summary>
  ''' Combines the two digits at a_StartPos into one byte with the high digit first, so "1F" gives
  ''' 31. A position without two digits left returns 0, and non-hex characters count as 0.
  ''' </summary>
  Friend Shared Function HexToByte(ByVal a_HexStr As String, ByVal a_StartPos As Integer) As Byte
    '  Deklaration
    HexToByte = 0
    If (a_StartPos >= 0) And (a_StartPos <= (a_HexStr.Length - 2)) Then
      Try
        HexToByte = (DecodeNibble(a_HexStr.Chars(a_StartPos)) * 16 + DecodeNibble(a_HexStr.Chars(a_StartPos + 1)))
      Catch ex As Exception
        HexToByte = 0
      End Try
    End If
  End Function

  ''' <summary>
  ''' Reads four digits as a 16-bit value, most significant byte first, and returns it as decimal
  ''' text. The bytes are stored low byte first for BitConverter, so on a little-endian machine
  ''' "12AB" gives "4779". A position without four digits left gives "0".
  ''' </summary>
  Friend Shared Function HexToWord(ByVal a_HexStr As String, ByVal a_StartPos As Integer) As String
    '  Deklaration
    Dim lb(1) As System.Byte

    If (a_StartPos >= 0) And (a_StartPos <= (a_HexStr.Length - 4)) Then
      Try
        lb(1) = HexToByte(a_HexStr, a_StartPos)
        lb(0) = HexToByte(a_HexStr, a_StartPos + 2)
        HexToWord = BitConverter.ToUInt16(lb, 0).ToString()
      Catch ex As Exception
        HexToWord = "0"
      End Try
    Else
      HexToWord = "0"
    End If
  End Function

End Class
End Namespace
