Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient


Partial Public Class frmGPSAdv

    Inherits System.Windows.Forms.Form
End Class
