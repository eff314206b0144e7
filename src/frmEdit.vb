''' <summary>
''' Lets the user pick a calibration data point by its number, shows its applied and indicated
''' pressures, and then saves edited values or deletes it in the shared RecalDataClass instance.
''' Load fills the list and shows the first point, and each selection change reloads the text boxes.
''' Save and delete both take the point number from the combo text and close the form after the
''' call.
''' </summary>
Public Class frmEdit

    Dim calData As RecalDataClass = RecalDataClass.Instance

    Private Sub frmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        cboDataPoint.Items.Clear()
        ' Entries start at 1, so three points give "1", "2" and "3", and that number is passed to
        ' the get, update and delete calls.
        For i As Integer = 1 To calData.DataPointCount
            cboDataPoint.Items.Add(i.ToString())
        Next


        ' With no points the text stays empty, so the display call below disables both buttons.
        If cboDataPoint.Items.Count > 0 Then
            cboDataPoint.Text = cboDataPoint.Items(0).ToString()
        End If

        DisplayCalibrationDataValues()

    End Sub

    Private Sub cboDataPoint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataPoint.SelectedIndexChanged
        DisplayCalibrationDataValues()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click


        If cboDataPoint.Text = "" Then
            MsgBox("Select the desired data point to delete.", MsgBoxStyle.OkCancel)
            Return
        End If

        calData.DeleteDataPoint(CInt(cboDataPoint.Text))
        Me.Close()


    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim applied As Double
        ' Both values must parse before anything is written, so a bad indicated value leaves the
        ' point unchanged.
        If Double.TryParse(txtApplied.Text, applied) = False Then
            MsgBox("Illegal applied pressure value")
            Return
        End If

        Dim indicated As Double

        If Double.TryParse(txtIndicated.Text, indicated) = False Then
            MsgBox("Illegal indicated pressure value")
            Return
        End If

        If cboDataPoint.Text = "" Then
            MsgBox("Select the desired data point to delete.", MsgBoxStyle.OkCancel)
            Return
        End If

        calData.UpdateDataPoint(CInt(cboDataPoint.Text), applied, indicated)
        Me.Close()

    End Sub

    Private Sub DisplayCalibrationDataValues()

        Dim pressureApplied As Double
        Dim pressureIndicated As Double

        ' This keeps CInt below from being given empty text.
        If cboDataPoint.Text = "" Then
            btnDelete.Enabled = False
            btnSave.Enabled = False
            Return
        End If

        calData.GetDataPoint(CInt(cboDataPoint.Text), pressureApplied, pressureIndicated)

        txtApplied.Text = pressureApplied.ToString()
        txtIndicated.Text = pressureIndicated.ToString()
        btnDelete.Enabled = True
        btnSave.Enabled = True

    End Sub

End Class
