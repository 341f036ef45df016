' Stand-in for Image.RotateFlip on PSL's pictures, compiled into PSL: libgdiplus crashes
' (double free) turning a 24-bit picture (a .jpg) a second time, and a mirror without a turn does
' not show on a picture that has already been drawn. This turns a fresh 32-bit copy instead.
Module ImageTurn
    Function RotateFlipped(picture As Image, type As RotateFlipType) As Image
        Using drawn As New Bitmap(picture)
            Dim copy As Image = drawn.Clone()
            copy.RotateFlip(type)
            Return copy
        End Using
    End Function
End Module
