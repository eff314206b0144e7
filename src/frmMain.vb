Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtOldC1 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtD1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtSpanCorrection As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtOffsetCorrection As System.Windows.Forms.TextBox
    Friend WithEvents btnWriteC1T1ToDevice As System.Windows.Forms.Button
    Friend WithEvents btnGetC1T1D1FromDevice As System.Windows.Forms.Button
    Friend WithEvents btnWritePAAndPMToDevice As System.Windows.Forms.Button
    Friend WithEvents btnGetPAAndPMFromDevice As System.Windows.Forms.Button
    Friend WithEvents btnPlotConformance As System.Windows.Forms.Button
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtPressureUnit As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnIntelligentPAPM As System.Windows.Forms.Button
    Friend WithEvents btnIntelligentC1T1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnTransducerC1T1 As System.Windows.Forms.Button
    Friend WithEvents pnlCalibrationType As System.Windows.Forms.Panel
    Friend WithEvents btnSaveDatabaseTextFilePAPM As System.Windows.Forms.Button
    Friend WithEvents btnSaveDatabaseTextFileC1T1 As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label

    'Communication flags

    ''' <summary>
    ''' Integer fields start at 0, so until set these read as DEVICE_TYPE_TRANSDUCER,
    ''' CALIBRATION_TYPE_C1T1 and CORRECTION_TYPE_OFFSET. A value of 0 therefore does not show that
    ''' a choice was made.
    ''' </summary>
    Private deviceType As Integer
    Private calibrationType As Integer
    Private correctionType As Integer
    Private baudRate As Integer         'Either 9600 per default, or 19200

    Private fullScale As Double
    Private XA As Double
    Private XB As Double
    Private offset As Double
    Private averageOffset As Double     'Average of the differences between indicated value and error
    Private spanError As Double
    Private RMSError As Double          'RMS error of the calibration
    Private RMSOffset As Double         'RMS of the offset
    Private RMSConformance As Double    'Total RMS conformance of the device
    Private adjustedPA As Double        'The new pressure adjust value to be written to the device
    Private adjustedPM As Double        'The new pressure multiplier value to be written to the device
    Private adjustedC1 As Double        'The new C1 coefficient to be written to the device
    Private adjustedT1 As Double        'The new T1 coefficient to be written to the device
    Private dPoff As Double             'Used for the faked offset correction and span correction
    Private dPspan As Double            'Used for the faked offset correction and span correction
    Private oldPA As Double
    Private oldPM As Double
    Private oldC1 As Double
    Private oldT1 As Double
    Private D1 As Double

    'Arrays
    ''' <summary>
    ''' An array declared this way is Nothing until it is assigned or ReDim'd. Reading Length or an
    ''' element before then throws NullReferenceException.
    ''' </summary>
    Private pConf() As Double           'Array to hold each element's RMS conformance so the mean RMS can be calculated
    Private pCorr() As Double           'Array to hold the final corrections array, when there is no manual adjustments
    Private pRaw() As Double            'Array to store the results of paste to the data table.  This array is the definitive list of raw data.  No data selection takes place in the raw data list, and no corrections are performed on it.  It is 
    'purely raw data captured from the DUT.
    Private pErr() As Double            'The error array, derived from subtracting the adjusted value from the source (displayed value usually)

    'Enums
    ''' <summary>
    ''' These are plain Integer constants, not an Enum, so the compiler does not keep the groups
    ''' apart. DEVICE_TYPE_TRANSDUCER, CALIBRATION_TYPE_C1T1, PAGE_CALIBRATION_TYPE and
    ''' CORRECTION_TYPE_OFFSET are all 0. Testing a field against a constant from the wrong group
    ''' still compiles and can match.
    ''' </summary>
    Private Const DEVICE_TYPE_TRANSDUCER As Integer = 0
    Private Const DEVICE_TYPE_INTELLIGENT As Integer = 1
    Private Const CALIBRATION_TYPE_C1T1 As Integer = 0
    Private Const CALIBRATION_TYPE_PAPM As Integer = 1
    Private Const PAGE_CALIBRATION_TYPE As Integer = 0
    Private Const PAGE_DATA As Integer = 1
    Private Const PAGE_SUMMARY As Integer = 2
    Private Const PAGE_CONFORMANCE As Integer = 3
    Private Const PAGE_CALCULATE_PA_PM As Integer = 4
    Private Const PAGE_CALCULATE_C1_T1 As Integer = 5
    ''' <summary>
    ''' CORRECTION_TYPE_NO_CORRECTION is 2, not 0. A correctionType that was never assigned reads as
    ''' offset correction, not as no correction. Keep each group's values distinct within the group
    ''' if new ones are added.
    ''' </summary>
    Private Const CORRECTION_TYPE_OFFSET As Integer = 0
    Private Const CORRECTION_TYPE_OFFSET_AND_SPAN As Integer = 1
    Private Const CORRECTION_TYPE_NO_CORRECTION As Integer = 2

    Private Enum DeviceTypeEnum
        Transducer = DEVICE_TYPE_TRANSDUCER
        Intelligent = DEVICE_TYPE_INTELLIGENT
    End Enum

    Private Enum CalibrationTypeEnum
        C1T1 = CALIBRATION_TYPE_C1T1
        PAPM = CALIBRATION_TYPE_PAPM
    End Enum

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is only disposed when disposing is True. On the finalizer path other
            ' managed objects may already have been finalized. It stays Nothing when the designer
            ' added no components, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its handle and child controls even
            ' if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
