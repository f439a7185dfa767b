' Stand-in for the PROFIBUS communication library's bus parameter helper (ICS.DTM.Comm_PB.BMCP):
' reads and writes the DP slave parameter set in hex.

Namespace ICS.DTM.Comm_PB.BMCP

    ''' <summary>
    ''' The slave parameter set: Slave_Para_Len (2 bytes), Sl_Flag, Slave_Type, 12 reserved bytes,
    ''' Prm_Data_Len (2 bytes, counting itself), Prm_Data (7 standard bytes, then the user
    ''' parameter data), the rest kept as it is.
    ''' </summary>
    Public Class CSlaveBMCP
        Private Const PRM_LEN_POS As Integer = 16 * 2
        Private Const STD_PRM_BYTES As Integer = 7

        Private m_Head As String = ""
        Private m_StdPrm As String = ""
        Private m_Rest As String = ""

        ''' <summary>The two length fields are most significant byte first, as both callers ask.</summary>
        Public Sub New(ByVal a_MsbFirst As Boolean)
        End Sub

        Public Property Prm_User_Prm_Data() As String = ""

        Public Sub SetBMCP(ByVal a_hex As String)
            m_Head = a_hex.Substring(4, PRM_LEN_POS - 4)
            Dim prmBytes As Integer = ReadWord(a_hex.Substring(PRM_LEN_POS, 4)) - 2
            Dim prm As String = a_hex.Substring(PRM_LEN_POS + 4, prmBytes * 2)
            m_StdPrm = prm.Substring(0, STD_PRM_BYTES * 2)
            Prm_User_Prm_Data = prm.Substring(STD_PRM_BYTES * 2)
            m_Rest = a_hex.Substring(PRM_LEN_POS + 4 + prmBytes * 2)
        End Sub

        Public Function GetBMCP() As String
            Dim prm As String = m_StdPrm & Prm_User_Prm_Data
            Dim body As String = m_Head & WriteWord(prm.Length \ 2 + 2) & prm & m_Rest
            Return WriteWord(body.Length \ 2 + 2) & body
        End Function

        Private Function ReadWord(ByVal a_hex As String) As Integer
            Return Convert.ToInt32(a_hex, 16)
        End Function

        Private Function WriteWord(ByVal a_value As Integer) As String
            Return a_value.ToString("X4")
        End Function
    End Class

End Namespace
