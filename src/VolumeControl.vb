''' <summary>
''' Form1 only constructs this (VolControl); nothing in the program uses a member of it.
''' </summary>
Public Class VolumeControl
End Class
