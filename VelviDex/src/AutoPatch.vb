''' <summary>
''' Progress window for UpdateMe; its lblStatus and ProgressBar1 report download status.
''' </summary>
Public Class AutoPatch

End Class
