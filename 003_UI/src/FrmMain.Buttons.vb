Option Explicit On

Imports DLLTOOLS.General
Imports DLLTOOLS.FileFolder
Imports DLLTOOLS.SpecialDatePeriods

Imports UI.General


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "PIC/Buttons"

#End Region
   
End Class
