Option Strict On
Option Explicit On

Imports System.IO

Module DRATAZOUtil

    ''' <summary>
    ''' Flags for the second ParseMeasurementValue overload; each field is compared with string
    ''' codes such as "1".
    ''' </summary>
    Public Structure ParseData
        Dim CO, GE, SU, TS, TP, UN, US, ZI As String
    End Structure

    Private errLogPath As String = ""

    ''' <summary>
    ''' Must name a folder without a trailing backslash, since AppendToErrorLog appends
    ''' "\ErrorLog.txt".
    ''' </summary>
    Property ErrorLogPath() As String
        ' Use to get/set the file path for writing the error log file.
        Get
            ErrorLogPath = errLogPath
        End Get
        Set(ByVal Value As String)
            errLogPath = Value
        End Set
    End Property

    Function AppPath() As String
        ' Returns the start-up path of the calling application
        Return (System.Windows.Forms.Application.StartupPath)
    End Function

    Public Function FileExists(ByVal fileName As String) As Boolean
        Return (File.Exists(fileName))
    End Function

    Public Sub Sleep(ByVal SleepTimeMs As Integer)
        System.Threading.Thread.Sleep(SleepTimeMs)
    End Sub

    Public Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Counts characters after the "." in the current-culture string. Example: 12.345 gives 3 and 5
    ''' gives 0. A culture whose separator is not "." gives 0.
    ''' </summary>
    Function NumberOfDecimalPlaces(ByVal number As Double) As Integer
        ' Returns the number of digits to the right of the decimal point.
        Dim decimalString As String
        Dim pointLoc As Integer

        ' A fixed-point pattern keeps small values out of exponent notation (0.000015, not 1.5E-05).
        ' 339 places reach the smallest Double, about 4.9E-324, with its 15 significant digits.
        decimalString = number.ToString("0." & New String("#"c, 339))
        pointLoc = decimalString.IndexOf(".")

        Try
            If pointLoc = -1 Then
                Return (0)
            Else
                Return (decimalString.Substring(pointLoc + 1).Length())
            End If
        Catch ex As Exception
            MsgBox("NumberOfDecimalPlaces(): " + ex.Message())
            AppendToErrorLog("NumberOfDecimalPlaces(): " + ex.Message())
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Opens in append mode, so earlier entries are kept. Each entry is one line starting with the
    ''' local time and two spaces. A write failure shows a message and is not rethrown.
    ''' </summary>
    Public Sub AppendToErrorLog(ByVal errorText As String)  ' For code exceptions
        Dim fileData As StreamWriter = Nothing

        Try
            fileData = New StreamWriter(errLogPath + "\ErrorLog.txt", True)
            fileData.WriteLine(Now().ToString() + "  " + errorText)
            fileData.Close()
            fileData.Dispose()
        Catch ex As Exception
            MsgBox("Error writing to ErrorLog.txt: " + ex.Message())
            If Not IsNothing(fileData) Then
                fileData.Close()
                fileData.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pulls the numeric reading out of an instrument string. Any exception, including input with
    ''' no digit or under two characters after trimming, returns "0".
    ''' </summary>
    Function ParseMeasurementValue(ByVal measVal As String) As String

        Dim splitStr() As String

        Try
            ' Remove non-numeric characters
            measVal = measVal.Replace("_", "")  ' Allow for negative measurements
            ' Example: "P,1,12.345 psi" trims to "P,1,12.345", and the channel split then gives
            ' "12.345".
            Do Until IsNumeric(measVal.Substring(measVal.Length - 1, 1))  ' Ends with a number
                measVal = measVal.Substring(0, measVal.Length - 1)
            Loop
            ' Handle channel-prefixed data here (can be with or without filename)
            If (measVal.Substring(0, 2) = "V,") Or (measVal.Substring(0, 2) = "A,") Or (measVal.Substring(0, 2) = "P,") Then    ' Day-file or data from keypad
                splitStr = measVal.Split(","c)
                measVal = splitStr(2)
            ElseIf (measVal.Contains(",V,") Or measVal.Contains(",A,") Or measVal.Contains(",P,")) Then  ' Force file
                splitStr = measVal.Split(","c)
                measVal = splitStr(0)
            End If
            ' Trims again because the kept field may end in non-numeric text.
            While Not (IsNumeric(measVal.Substring(measVal.Length - 1, 1)))
                measVal = measVal.Substring(0, measVal.Length - 1)
            End While
            Return (measVal)
        Catch ex As Exception
            Return ("0")
        End Try

    End Function

    ''' <summary>
    ''' Applies only the steps switched on in settings, in this order: SU, CO, TS, US, ZI. Unlike
    ''' the first overload, it does not trim trailing non-numeric characters. Any exception returns
    ''' "0".
    ''' </summary>
    Function ParseMeasurementValue(ByVal measVal As String, ByVal settings As ParseData) As String  ' Version with testing conditionals

        Dim indx As Integer
        Dim numPositions As Integer
        Dim splitStr() As String

        Try
            ' Remove non-numeric characters
            If settings.SU = "1" Then
                measVal = measVal.Replace("_", "")  ' Allow for negative measurements
            End If

            ' A string shorter than the trim makes Left throw, giving "0".
            If settings.CO = "1" Then   ' Trim last three characters
                measVal = Microsoft.VisualBasic.Left(measVal, measVal.Length - 3)
            ElseIf settings.CO = "2" Then ' Trim last two characters
                measVal = Microsoft.VisualBasic.Left(measVal, measVal.Length - 2)
            End If

            If settings.TS = "1" Then   ' Parse string for numeric data only
                ' Handle channel-prefixed data here (can be with or without filename)
                If (measVal.Substring(0, 2) = "V,") Or (measVal.Substring(0, 2) = "A,") Or (measVal.Substring(0, 2) = "P,") Then    ' Day-file or data from keypad
                    splitStr = measVal.Split(","c)
                    measVal = splitStr(2)
                ElseIf (measVal.Contains(",V,") Or measVal.Contains(",A,") Or measVal.Contains(",P,")) Then  ' Force file
                    splitStr = measVal.Split(","c)
                    measVal = splitStr(0)
                ElseIf settings.TP = "0" Then ' First numeric datum
                    indx = measVal.IndexOf(",")
                    measVal = measVal.Substring(indx + 1)
                Else  ' Last numeric datum
                    indx = measVal.LastIndexOf(",")
                    If Not (indx = -1) Then
                        measVal = measVal.Substring(0, indx)
                    End If
                End If
            End If

            If settings.US = "1" Then  ' Remove units of measurement characters (up to 4)
                ' A UN value outside "0" to "8" leaves numPositions at 0, so nothing is trimmed.
                Select Case settings.UN
                    Case "0"
                        numPositions = 4
                    Case "1"
                        numPositions = 4
                    Case "2"
                        numPositions = 3
                    Case "3"
                        numPositions = 3
                    Case "4"
                        numPositions = 3
                    Case "5"
                        numPositions = 3
                    Case "6"
                        numPositions = 4
                    Case "7"
                        numPositions = 4
                    Case "8"
                        numPositions = 4
                End Select
                measVal = measVal.Substring(0, measVal.Length - numPositions)
            End If

            ' Drops one final character.
            If settings.ZI = "1" Then  ' Test units return zero numeric data only
                measVal = measVal.Substring(0, measVal.Length - 1)
            End If

            Return (measVal)

        Catch ex As Exception
            Return ("0")
        End Try

    End Function

End Module
