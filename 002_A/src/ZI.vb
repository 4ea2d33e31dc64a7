''' <summary>
''' Base of the key classes (AJ, EJ, FJ) that GJ and HJ take as their key parameter.
''' </summary>
Friend MustInherit Class ZI
End Class
