' Stand-in for the commercial Infragistics WinForms controls (placeholder, filled by issue 3).
Namespace Infragistics.Win
End Namespace
