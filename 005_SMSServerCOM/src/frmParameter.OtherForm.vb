' Declares, as one part of the partial frmParameter form class, Friend WithEvents fields for combo
' boxes, group boxes, check boxes and text boxes; none is created with New, so each field holds
' Nothing until a control is assigned, and any Handles clause in this class that names one of them
' fires only for the control currently assigned.
Partial Public Class frmParameter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these controls; assigning a
    ''' new control to a WithEvents field detaches its Handles-bound event handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents cboTBH_SO_GIAY_PAY As System.Windows.Forms.ComboBox
    Friend WithEvents cboTBH_PAYER_SONG_NGU As System.Windows.Forms.ComboBox
    Friend WithEvents cboTBH_GOC_NHA As System.Windows.Forms.ComboBox
    Friend WithEvents cboTBH_KCCD As System.Windows.Forms.ComboBox
    Friend WithEvents gbTBH_SO_GIAY_PAY As System.Windows.Forms.GroupBox
    Friend WithEvents gbTBH_PAYER_SONG_NGU As System.Windows.Forms.GroupBox
    Friend WithEvents chkisLeft_TBH_SO_GIAY_PAY As System.Windows.Forms.CheckBox
    Friend WithEvents chkisLeft_TBH_PAYER_SONG_NGU As System.Windows.Forms.CheckBox
    Friend WithEvents chkisRight_TBH_SO_GIAY_PAY As System.Windows.Forms.CheckBox
    Friend WithEvents chkisRight_TBH_PAYER_SONG_NGU As System.Windows.Forms.CheckBox
    Friend WithEvents chkisMid_TBH_SO_GIAY_PAY As System.Windows.Forms.CheckBox
    Friend WithEvents chkisMid_TBH_PAYER_SONG_NGU As System.Windows.Forms.CheckBox
    Friend WithEvents gbBo_Sung_Phan_Theo_Quy_Doi As System.Windows.Forms.GroupBox
    Friend WithEvents chkIsNegative_DIENTHOAI_YCBS_QUYDOI As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The text box and check box fields below share name suffixes in pairs, but the declarations
    ''' alone set up no link between a text box and its check box.
    ''' </summary>
    Friend WithEvents txtISLeft_GT_YCBS_DIENTHOAI_DN As System.Windows.Forms.TextBox
    Friend WithEvents chkISLeft_GT_YCBS_DIENTHOAI_DN As System.Windows.Forms.CheckBox
    Friend WithEvents txtISMid_GT_YCBS_DIENTHOAI_DN As System.Windows.Forms.TextBox
    Friend WithEvents chkISMid_GT_YCBS_DIENTHOAI_DN As System.Windows.Forms.CheckBox
    Friend WithEvents txtISRight_GT_YCBS_DIENTHOAI_DN As System.Windows.Forms.TextBox
    Friend WithEvents chkISRight_GT_YCBS_DIENTHOAI_DN As System.Windows.Forms.CheckBox
    Friend WithEvents gbGROUP_MO_TA As System.Windows.Forms.GroupBox
    Friend WithEvents gbKICH_BAN_MO_TA As System.Windows.Forms.GroupBox
    Friend WithEvents txtscript_HEADER_CODE As System.Windows.Forms.TextBox
    Friend WithEvents chkscript_FOOTER_CODE As System.Windows.Forms.CheckBox
    Friend WithEvents txtscript_FOOTER_CODE As System.Windows.Forms.TextBox
    Friend WithEvents txt_TLCT_MAX_VIEC_LAM_TRUNG As System.Windows.Forms.TextBox
    Friend WithEvents chkscript_MOTA_SP As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Being a TextBox, this field yields its value as a string, so any numeric use needs a
    ''' conversion that can fail on empty or non-numeric text.
    ''' </summary>
    Friend WithEvents txtdailyFactor As System.Windows.Forms.TextBox
    Friend WithEvents cboRP_KHOA_ACCOUNT_YCBS As System.Windows.Forms.ComboBox
    Friend WithEvents gbMULTIPLE_PL_YCBS_IMPORT As System.Windows.Forms.GroupBox
    Friend WithEvents chkTLPV_z_subXXX_PerTLPV As System.Windows.Forms.CheckBox
    Friend WithEvents chkTLPV_z_subXXX_Thang As System.Windows.Forms.CheckBox
    Friend WithEvents chkBO_SUNG_PLAN As System.Windows.Forms.CheckBox
    Friend WithEvents gbTBH_GOC_NHA As System.Windows.Forms.GroupBox
    Friend WithEvents chkisLeft_TBH_KCCD As System.Windows.Forms.CheckBox
    Friend WithEvents chkisRight_TBH_KCCD As System.Windows.Forms.CheckBox

End Class
