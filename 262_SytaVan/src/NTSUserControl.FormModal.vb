Option Strict Off
Option Explicit On

''' <summary>088 (NTSXXFILT): the modal windows a hosted control opens go through its form.</summary>
Partial Public Class NTSUserControl
  ''' <summary>The window SytaVan.strNomeForm, made by the form that hosts the control (FRM__CHIL.NTSNewFormModal).</summary>
  Public Overridable Function NTSNewFormModal(ByVal strNomeForm As String) As Form
    Dim frm As FRM__CHIL = TryCast(Me.FindForm(), FRM__CHIL)
    If frm Is Nothing Then Throw New NTSException("Il controllo '" & Me.Name & "' non è su una finestra del programma.")
    Return frm.NTSNewFormModal(strNomeForm)
  End Function
End Class
