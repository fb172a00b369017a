Public Class convertToTxt
    'Returns the output file name as typed; the caller appends ".txt"
    Public Function getOutputFileName() As String
        getOutputFileName = txtOutputFilename.Text
    End Function

    'Returns whether the cards are to be grouped by type
    Public Function getGroupByType() As Boolean
        getGroupByType = chkGroupByType.Checked
    End Function
End Class
