Option Strict Off
Option Explicit On 
''' <summary>
''' All layout, including the FolderProgress bar, is set in the designer partial class.
''' </summary>
Public Class Progress
    Inherits System.Windows.Forms.Form
End Class
