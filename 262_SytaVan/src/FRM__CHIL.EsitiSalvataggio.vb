''' <summary>
''' The outcomes of NTSGridView.NTSSalvaRigaCorrente by the names the grid screens (206 FRMREPUCA) give
''' them: save the row, restore it, stop (closing or moving is cancelled), nothing to do.
''' </summary>
Partial Public Class FRM__CHIL
  Public Const rpSALVA As NTSTipoSave = NTSTipoSave.nts_Record
  Public Const rpRIPRISTINO As NTSTipoSave = NTSTipoSave.nts_Ripristina
  Public Const rpSTOP As NTSTipoSave = NTSTipoSave.nts_NoSave
  Public Const rpNOOP As NTSTipoSave = NTSTipoSave.nts_Altro
End Class
