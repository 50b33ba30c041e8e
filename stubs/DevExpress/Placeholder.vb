' Stand-in for the DevExpress WinForms controls (see README); filled by the stand-in issue.
Namespace DevExpress.Utils
End Namespace
