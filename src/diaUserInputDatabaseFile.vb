' A modal dialog gathers one record of values typed into text boxes and two combo boxes, and the
' caller reads them back through the properties after the dialog closes. Each property returns the
' control's raw text, so callers parse the numbers themselves. A few properties also have setters,
' which let the caller prefill those fields before showing the dialog. OK checks every field in a
' fixed order and stops at the first bad one, leaving the dialog open. Only when every check
' passes does it return OK.
Option Strict Off
Public Class diaUserInputDatabaseFile

    Public ReadOnly Property SN() As String
        Get
            Return txtSN.Text
        End Get
    End Property

    Public ReadOnly Property U0() As String
        Get
            Return txtU0.Text
        End Get
    End Property

    Public ReadOnly Property Y1() As String
        Get
            Return txtY1.Text
        End Get
    End Property

    Public ReadOnly Property Y2() As String
        Get
            Return txtY2.Text
        End Get
    End Property

    Public ReadOnly Property Y3() As String
        Get
            Return txtY3.Text
        End Get
    End Property

    Public Property C1() As String
        Get
            Return txtC1.Text
        End Get
        Set(ByVal Value As String)
            txtC1.Text = Value
        End Set
    End Property

    Public ReadOnly Property C2() As String
        Get
            Return txtC2.Text
        End Get

    End Property

    Public ReadOnly Property C3() As String
        Get
            Return txtC3.Text
        End Get
    End Property

    Public Property D1() As String
        Get
            Return txtD1.Text
        End Get
        Set(ByVal Value As String)
            txtD1.Text = Value
        End Set
    End Property


    Public ReadOnly Property D2() As String
        Get
            Return txtD2.Text
        End Get
    End Property


    Public Property T1() As String
        Get
            Return txtT1.Text
        End Get
        Set(ByVal Value As String)
            txtT1.Text = Value
        End Set
    End Property


    Public ReadOnly Property T2() As String
        Get
            Return txtT2.Text
        End Get
    End Property

    Public ReadOnly Property T3() As String
        Get
            Return txtT3.Text
        End Get
    End Property

    Public ReadOnly Property T4() As String
        Get
            Return txtT4.Text
        End Get
    End Property

    Public ReadOnly Property T5() As String
        Get
            Return txtT5.Text
        End Get
    End Property

  
    ''' <summary>
    ''' Returns the selected index as text, not the item text. The index follows the order of the
    ''' items added in Load, so "psi" gives "1" and "m H20" gives "8". When no item is selected the
    ''' index is -1, so the result is "-1".
    ''' </summary>
    Public ReadOnly Property UN() As String
        Get
            Return cboUN.SelectedIndex.ToString
        End Get
    End Property

    Public Property PA() As String
        Get
            Return txtPA.Text
        End Get
        Set(ByVal Value As String)
            txtPA.Text = Value
        End Set
    End Property

    Public Property PM() As String
        Get
            Return txtPM.Text
        End Get
        Set(ByVal Value As String)
            txtPM.Text = Value
        End Set
    End Property

    Public ReadOnly Property MN() As String
        Get
            Return txtMN.Text
        End Get
    End Property

    ''' <summary>
    ''' Unlike UN, this returns the combo's display text, for example "gage".
    ''' </summary>
    Public ReadOnly Property PO() As String
        Get
            Return cboPO.Text
        End Get
    End Property
    ''' <summary>
    ''' Each validator shows its own message box. Exit Sub then leaves the dialog open, so the user
    ''' sees one error per click in field order. Parsed values are thrown away, and the properties
    ''' keep returning the unparsed text.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Not ValidateInteger("SN", txtSN.Text) Then Exit Sub
        If Not ValidateDouble("U0", txtU0.Text) Then Exit Sub
        If Not ValidateDouble("Y1", txtY1.Text) Then Exit Sub
        If Not ValidateDouble("Y2", txtY2.Text) Then Exit Sub
        If Not ValidateDouble("Y3", txtY3.Text) Then Exit Sub
        If Not ValidateDouble("C1", txtC1.Text) Then Exit Sub
        If Not ValidateDouble("C2", txtC2.Text) Then Exit Sub
        If Not ValidateDouble("C3", txtC3.Text) Then Exit Sub
        If Not ValidateDouble("D1", txtD1.Text) Then Exit Sub
        If Not ValidateDouble("D2", txtD2.Text) Then Exit Sub
        If Not ValidateDouble("T1", txtT1.Text) Then Exit Sub
        If Not ValidateDouble("T2", txtT2.Text) Then Exit Sub
        If Not ValidateDouble("T3", txtT3.Text) Then Exit Sub
        If Not ValidateDouble("T4", txtT4.Text) Then Exit Sub
        If Not ValidateDouble("T5", txtT5.Text) Then Exit Sub
        ' The two combos and MN are only checked for non-empty text, not against the list items.
        If Not ValidateString("UN", cboUN.Text) Then Exit Sub
        If Not ValidateDouble("PA", txtPA.Text) Then Exit Sub
        If Not ValidateDouble("PM", txtPM.Text) Then Exit Sub
        If Not ValidateString("MN", txtMN.Text) Then Exit Sub
        If Not ValidateString("PO", cboPO.Text) Then Exit Sub




        ' Setting DialogResult on a modal form is what makes ShowDialog return OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The order of these items fixes the index values that UN reports. They are added on every
    ''' Load, so a form instance loaded twice would list each unit twice.
    ''' </summary>
    Private Sub diaUserInputDatabaseFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With cboUN
            .Items.Add("user-defined")
            .Items.Add("psi")
            .Items.Add("hPa (mbar)")
            .Items.Add("bar")
            .Items.Add("kPa")
            .Items.Add("MPa")
            .Items.Add("in Hg")
            .Items.Add("mm Hg (Torr)")
            .Items.Add("m H20")

        End With
        With cboPO
            .Items.Add("absolute")
            .Items.Add("gage")
            .Items.Add("differential")
        End With

    End Sub

    ''' <summary>
    ''' Integer.TryParse uses the current culture and allows surrounding whitespace and a sign. " -3
    ''' " passes, but "12.5", "" and values beyond Integer range fail.
    ''' </summary>
    Private Function ValidateInteger(ByVal parameter As String, ByVal value As String) As Boolean
        Dim n As Integer
        ValidateInteger = Integer.TryParse(value, n)
        If ValidateInteger = False Then
            MsgBox("Illegal " & parameter & " value.  Please correct")
        End If
        Return ValidateInteger
    End Function

    ''' <summary>
    ''' Double.TryParse uses the current culture, so the decimal and thousands separators depend on
    ''' system settings. In an English locale "1,000.5" passes, while "abc" and "" fail.
    ''' </summary>
    Private Function ValidateDouble(ByVal parameter As String, ByVal value As String) As Boolean
        Dim n As Double
        ValidateDouble = Double.TryParse(value, n)
        If ValidateDouble = False Then
            MsgBox("Illegal " & parameter & " value.  Please correct")
        End If
        Return ValidateDouble
    End Function

    ''' <summary>
    ''' Only an empty value is rejected. In VB string comparison Nothing also equals String.Empty,
    ''' but a single space passes.
    ''' </summary>
    Private Function ValidateString(ByVal parameter As String, ByVal value As String) As Boolean
        If value = String.Empty Then
            MsgBox("Illegal " & parameter & " value.  Please correct")
            Return False
        End If
        Return True
    End Function
End Class
