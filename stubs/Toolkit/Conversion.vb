' Stand-ins for vendor helper libraries: unit conversion (JALDETO.Conversion), C-style formatting
' (IXRIRIO.CommonTools2), and the PROFIBUS BMCP hex helpers (LANTAVIA/ICS.DTM.Comm_PB.BMCP).
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports MIDETRA.DTM.PrivateFunctions

Namespace JALDETO.Conversion
  ''' <summary>
  ''' Converts values between unit codes, formats numbers and text with printf-style patterns, and
  ''' turns hex strings into numbers and bus parameter sets. DoUnitConversion maps both codes to one
  ''' base unit through factor and offset. For example, with source factor 0.001, target factor 1
  ''' and no offsets, 500 becomes (500 * 0.001 + 0 - 0) / 1 = 0.5. formatString replaces each
  ''' pattern match in turn and takes the next argument for every conversion but %%. CSlaveBMCP
  ''' writes its fields padded to width in the order of Fields, then three blocks, each led by its
  ''' byte count. SetBMCP accepts a string back only when every part fits exactly.
  ''' </summary>
  Public Class CUnitConversion
    ''' <summary>PROFIBUS PA unit codes: dimension, and factor and offset to the dimension's base unit
    ''' (base = value * factor + offset).</summary>
    Private Shared ReadOnly Units As New Dictionary(Of Integer, Tuple(Of String, Double, Double)) From {
      {1000, Tuple.Create("temperature", 1.0, 0.0)},
      {1001, Tuple.Create("temperature", 1.0, 273.15)},
      {1002, Tuple.Create("temperature", 5 / 9, 459.67 * 5 / 9)},
      {1003, Tuple.Create("temperature", 5 / 9, 0.0)},
      {1013, Tuple.Create("length", 0.001, 0.0)},
      {1019, Tuple.Create("length", 0.0254, 0.0)},
      {1342, Tuple.Create("percent", 1.0, 0.0)},
      {1347, Tuple.Create("volume flow", 1.0, 0.0)},
      {1348, Tuple.Create("volume flow", 1 / 60, 0.0)},
      {1349, Tuple.Create("volume flow", 1 / 3600, 0.0)},
      {1350, Tuple.Create("volume flow", 1 / 86400, 0.0)},
      {1351, Tuple.Create("volume flow", 0.001, 0.0)},
      {1352, Tuple.Create("volume flow", 0.001 / 60, 0.0)},
      {1353, Tuple.Create("volume flow", 0.001 / 3600, 0.0)}}

    ''' <summary>Converts the values in a_args(3) and up, in place, from the unit in a_args(2) to the unit
    ''' in a_args(1); a_args(2) then holds that unit. a_args(0) is the standard unit of the quantity.
    ''' False, and nothing changed, for unknown units or units of different dimensions.</summary>
    Public Shared Function DoUnitConversion(ByVal a_args() As IFunctionArgument, ByVal a_env As IAppEnvironment) As Boolean
      Dim target As Tuple(Of String, Double, Double) = Nothing
      Dim source As Tuple(Of String, Double, Double) = Nothing
      If Not Units.TryGetValue(a_args(1).IntValue, target) OrElse Not Units.TryGetValue(a_args(2).IntValue, source) Then Return False
      If target.Item1 <> source.Item1 Then Return False
      For i As Integer = 3 To a_args.Length - 1
        a_args(i).DoubleValue = (a_args(i).DoubleValue * source.Item2 + source.Item3 - target.Item3) / target.Item2
      Next
      a_args(2).IntValue = a_args(1).IntValue
      Return True
    End Function
  End Class
End Namespace

Namespace IXRIRIO.CommonTools2
  Public Class CAnsiCFormatter
    ''' <summary>Formats like C's printf: %[-+ 0#][width][.precision](d i u f F e E g G x X s c %).</summary>
    Public Shared Function formatString(ByVal aFormat As String, ByVal aArgs As Object()) As String
      Dim index As Integer = 0
      Return Regex.Replace(aFormat, "%([-+ 0#]*)(\d*)(?:\.(\d+))?([diufFeEgGxXsc%])", _
        Function(m As Match) As String
          Dim conversion As Char = m.Groups(4).Value(0)
          If conversion = "%"c Then Return "%"
          Dim flags As String = m.Groups(1).Value
          Dim precision As Integer = If(m.Groups(3).Success, CInt(m.Groups(3).Value), -1)
          Dim arg As Object = aArgs(index)
          index += 1
          Dim text As String
          Select Case conversion
            Case "d"c, "i"c, "u"c
              text = CLng(Math.Truncate(Convert.ToDouble(arg, CultureInfo.InvariantCulture))).ToString(CultureInfo.InvariantCulture)
            Case "x"c, "X"c
              text = Convert.ToInt64(arg).ToString(If(conversion = "x"c, "x", "X"))
            Case "f"c, "F"c
              text = Convert.ToDouble(arg).ToString("F" & If(precision < 0, 6, precision), CultureInfo.InvariantCulture)
            Case "e"c, "E"c
              text = Convert.ToDouble(arg).ToString(If(conversion = "e"c, "e", "E") & If(precision < 0, 6, precision), CultureInfo.InvariantCulture)
              text = Regex.Replace(text, "([eE][+-])0(\d\d)$", "$1$2")
            Case "g"c, "G"c
              text = Convert.ToDouble(arg).ToString("G" & If(precision < 0, 6, Math.Max(precision, 1)), CultureInfo.InvariantCulture)
            Case "c"c
              text = Convert.ToString(arg).Substring(0, 1)
            Case Else
              text = Convert.ToString(arg, CultureInfo.InvariantCulture)
              If precision >= 0 AndAlso text.Length > precision Then text = text.Substring(0, precision)
          End Select
          If flags.Contains("+") AndAlso "dfFeEgGi".IndexOf(conversion) >= 0 AndAlso Not text.StartsWith("-") Then text = "+" & text
          Dim width As Integer = If(m.Groups(2).Value = "", 0, CInt(m.Groups(2).Value))
          If flags.Contains("-") Then Return text.PadRight(width)
          If flags.Contains("0") AndAlso "sc".IndexOf(conversion) < 0 Then
            Dim sign As String = If(text.StartsWith("-") OrElse text.StartsWith("+"), text.Substring(0, 1), "")
            Return sign & text.Substring(sign.Length).PadLeft(width - sign.Length, "0"c)
          End If
          Return text.PadLeft(width)
        End Function)
    End Function
  End Class
End Namespace

Namespace LANTAVIA.DTM.Comm_PB.BMCP
  ''' <summary>A number as hex digits (most significant first, no "0x").</summary>
  Public Class CHexString
    Public Property Value() As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal aHex As String)
      Value = aHex
    End Sub

    Public Function ConvertToNumber(ByRef aNumber As Long) As Boolean
      If Value = "" Then
        aNumber = 0
        Return True
      End If
      Return Long.TryParse(Value, NumberStyles.HexNumber, CultureInfo.InvariantCulture, aNumber)
    End Function

    ''' <summary>Value becomes the number's hex digits, at least aDigits of them.</summary>
    Public Sub ConvertFromNumber(ByVal aNumber As Long, ByVal aDigits As Integer)
      Value = aNumber.ToString("X" & aDigits, CultureInfo.InvariantCulture)
    End Sub
  End Class
End Namespace

Namespace ICS.DTM.Comm_PB.BMCP
  ''' <summary>A DP slave's bus master parameter set as one hex string: the standard fields (10 bytes), the
  ''' parameter fields (10 bytes), then user parameter data, configuration data and extended parameter
  ''' data, each led by its length in bytes (one byte).</summary>
  Public Class CSlaveBMCP
    Private Shared ReadOnly Fields() As String = {"Std_Sl_Flag", "Std_Slave_Type", "Std_Max_Diag_Data_Len", "Std_Max_Alarm_Len", _
      "Std_Max_Channel_Data_Len", "Std_Diag_Update_Delay", "Std_Alarm_Mode", "Std_Add_Sl_Flag", "Std_C1_Timeout", _
      "Prm_Station_Status", "Prm_WD_Fact_1", "Prm_WD_Fact_2", "Prm_Min_Tsdr", "Prm_Ident_Number", "Prm_Group_Ident", _
      "Prm_DPV1_Status_1", "Prm_DPV1_Status_2", "Prm_DPV1_Status_3"}
    Private ReadOnly m_Values As New Dictionary(Of String, String)

    Public Sub New(ByVal aDpV1 As Boolean)
      For Each name As String In Fields
        m_Values(name) = New String("0"c, Width(name))
      Next
    End Sub

    Private Shared Function Width(ByVal aName As String) As Integer
      Return If(aName = "Std_C1_Timeout" OrElse aName = "Prm_Ident_Number", 4, 2)
    End Function

    Public Property Std_Sl_Flag() As String
      Get
        Return m_Values("Std_Sl_Flag")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Sl_Flag") = aValue
      End Set
    End Property
    Public Property Std_Slave_Type() As String
      Get
        Return m_Values("Std_Slave_Type")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Slave_Type") = aValue
      End Set
    End Property
    Public Property Std_Max_Diag_Data_Len() As String
      Get
        Return m_Values("Std_Max_Diag_Data_Len")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Max_Diag_Data_Len") = aValue
      End Set
    End Property
    Public Property Std_Max_Alarm_Len() As String
      Get
        Return m_Values("Std_Max_Alarm_Len")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Max_Alarm_Len") = aValue
      End Set
    End Property
    Public Property Std_Max_Channel_Data_Len() As String
      Get
        Return m_Values("Std_Max_Channel_Data_Len")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Max_Channel_Data_Len") = aValue
      End Set
    End Property
    Public Property Std_Diag_Update_Delay() As String
      Get
        Return m_Values("Std_Diag_Update_Delay")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Diag_Update_Delay") = aValue
      End Set
    End Property
    Public Property Std_Alarm_Mode() As String
      Get
        Return m_Values("Std_Alarm_Mode")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Alarm_Mode") = aValue
      End Set
    End Property
    Public Property Std_Add_Sl_Flag() As String
      Get
        Return m_Values("Std_Add_Sl_Flag")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_Add_Sl_Flag") = aValue
      End Set
    End Property
    Public Property Std_C1_Timeout() As String
      Get
        Return m_Values("Std_C1_Timeout")
      End Get
      Set(ByVal aValue As String)
        m_Values("Std_C1_Timeout") = aValue
      End Set
    End Property
    Public Property Prm_Station_Status() As String
      Get
        Return m_Values("Prm_Station_Status")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_Station_Status") = aValue
      End Set
    End Property
    Public Property Prm_WD_Fact_1() As String
      Get
        Return m_Values("Prm_WD_Fact_1")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_WD_Fact_1") = aValue
      End Set
    End Property
    Public Property Prm_WD_Fact_2() As String
      Get
        Return m_Values("Prm_WD_Fact_2")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_WD_Fact_2") = aValue
      End Set
    End Property
    Public Property Prm_Min_Tsdr() As String
      Get
        Return m_Values("Prm_Min_Tsdr")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_Min_Tsdr") = aValue
      End Set
    End Property
    Public Property Prm_Ident_Number() As String
      Get
        Return m_Values("Prm_Ident_Number")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_Ident_Number") = aValue
      End Set
    End Property
    Public Property Prm_Group_Ident() As String
      Get
        Return m_Values("Prm_Group_Ident")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_Group_Ident") = aValue
      End Set
    End Property
    Public Property Prm_DPV1_Status_1() As String
      Get
        Return m_Values("Prm_DPV1_Status_1")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_DPV1_Status_1") = aValue
      End Set
    End Property
    Public Property Prm_DPV1_Status_2() As String
      Get
        Return m_Values("Prm_DPV1_Status_2")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_DPV1_Status_2") = aValue
      End Set
    End Property
    Public Property Prm_DPV1_Status_3() As String
      Get
        Return m_Values("Prm_DPV1_Status_3")
      End Get
      Set(ByVal aValue As String)
        m_Values("Prm_DPV1_Status_3") = aValue
      End Set
    End Property
    Public Property Prm_User_Prm_Data() As String = ""
    Public Property Cfg_Data() As String = ""
    Public Property Ext_Prm_Data() As String = ""

    Public Function GetBMCP() As String
      Dim result As New StringBuilder
      For Each name As String In Fields
        result.Append(m_Values(name).PadLeft(Width(name), "0"c))
      Next
      For Each data As String In New String() {Prm_User_Prm_Data, Cfg_Data, Ext_Prm_Data}
        result.Append((data.Length \ 2).ToString("X2")).Append(data)
      Next
      Return result.ToString().ToUpperInvariant()
    End Function

    ''' <summary>Takes the fields from a BMCP string; False, and nothing taken, when it is not one.</summary>
    Public Function SetBMCP(ByVal aBMCP As String) As Boolean
      If aBMCP Is Nothing OrElse Not Regex.IsMatch(aBMCP, "^([0-9A-Fa-f]{2})*$") Then Return False
      Dim values As New Dictionary(Of String, String)
      Dim position As Integer = 0
      For Each name As String In Fields
        If position + Width(name) > aBMCP.Length Then Return False
        values(name) = aBMCP.Substring(position, Width(name))
        position += Width(name)
      Next
      Dim data(2) As String
      For i As Integer = 0 To 2
        If position + 2 > aBMCP.Length Then Return False
        Dim length As Integer = 2 * Convert.ToInt32(aBMCP.Substring(position, 2), 16)
        If position + 2 + length > aBMCP.Length Then Return False
        data(i) = aBMCP.Substring(position + 2, length)
        position += 2 + length
      Next
      If position <> aBMCP.Length Then Return False
      For Each entry As KeyValuePair(Of String, String) In values
        m_Values(entry.Key) = entry.Value
      Next
      Prm_User_Prm_Data = data(0)
      Cfg_Data = data(1)
      Ext_Prm_Data = data(2)
      Return True
    End Function
  End Class
End Namespace

