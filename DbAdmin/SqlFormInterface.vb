' Defines what a SQL editor form offers: its file name, SQL text and text box, plus opening,
' running, searching and font changes.
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Public Interface SqlFormInterface
       Property FileName As String
       Property SqlText As String
       ReadOnly Property TextControl As TextBoxBase

       Sub Open(fname As String, sql As String)

       Sub Execute()
       Sub FindBefore(tgt As String)
       Sub FindNext(tgt As String)

       ''' <summary>
       ''' ByRef lets an implementation replace the caller's Font variable.
       ''' </summary>
       Sub FontChange(byref fnt As Font)

End Interface
