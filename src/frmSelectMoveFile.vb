''' <summary>
''' Asks which checked file CompleteMoveData moves. CompleteMoveData sets nudFileNum's value and
''' maximum and reads the number back; OK and Cancel close the dialog through their DialogResults.
''' </summary>
Public Class frmSelectMoveFile
End Class
