''' <summary>
''' Mono's NumericUpDown can keep its old Value after a one-key edit, so OK, Read and Write take the
''' number that the box shows (hexadecimal where the box is), within the box's range.
''' </summary>
Friend Module ShownNumber
    Friend Function ShownValue(ByVal box As NumericUpDown) As Decimal
        Dim typed As Decimal = Val(If(box.Hexadecimal, "&H", "") & box.Text)
        Return Math.Min(Math.Max(typed, box.Minimum), box.Maximum)
    End Function
End Module
