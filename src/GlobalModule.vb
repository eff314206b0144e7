''' <summary>
''' Declares a calibration point record: point number, applied and indicated values.
''' </summary>
Module GlobalModule

    Structure RecalData
        Dim PointNum As Integer
        Dim Applied As Double
        Dim indicated As Double
    End Structure

End Module
