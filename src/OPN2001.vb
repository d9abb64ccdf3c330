Module OPN2001
    ''' <summary>
    ''' One item read from the scanner: its barcode and its scan date and time, both as text.
    ''' </summary>
    Public Structure Scanner_Data_Set
        Public Barcode As String
        Public Date_Time As String
    End Structure
End Module
