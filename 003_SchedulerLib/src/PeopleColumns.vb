''' <summary>
''' Column names of the phonebook tables Gruppi, Persone, GruppoPersona, Categoria and Area.
''' </summary>
Partial Public Class People
    Private Const GRUPPI_ID As String = "ID"
    Private Const GRUPPI_NOME As String = "Nome"
    Private Const GRUPPI_DESCRIZIONE As String = "Descrizione"
    Private Const GRUPPI_COLORE As String = "Colore"

    Private Const PERSONA_ID As String = "ID"
    Private Const PERSONA_NOME As String = "Nome"
    Private Const PERSONA_DESCRIZIONE As String = "Descrizione"
    Private Const PERSONA_TELEFONO As String = "Telefono"
    Private Const PERSONA_EMAIL As String = "Email"
    Private Const PERSONA_COLORE As String = "Colore"
    Private Const PERSONA_CAT_FILTER_LOGIC As String = "Cat_Filter_Logic"
    Private Const PERSONA_AREA_FILTER_LOGIC As String = "Area_Filter_Logic"

    Private Const GRUPPOPERSONA_GRUPPO As String = "IDGruppo"
    Private Const GRUPPOPERSONA_PERSONA As String = "IDPersona"
    Private Const GRUPPOPERSONA_PRIORITA As String = "Priorita"

    Private Const CATEGORIA_IDPERSONA As String = "IDPersona"
    Private Const CATEGORIA_NOME As String = "Nome"
    Private Const AREA_IDPERSONA As String = "IDPersona"
    Private Const AREA_NOME As String = "Nome"

    ''' <summary>
    ''' Start of a Colore text that holds eight hex digits (Color.Name of an opaque colour with no
    ''' known name, alpha ff) rather than a colour name.
    ''' </summary>
    Private Const COLORE_ARGB As String = "ff"
End Class
