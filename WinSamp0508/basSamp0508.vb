Option Strict On
Option Explicit On 

Imports Oracle.DataAccess.Client
Imports Oracle.DataAccess.Types


Module basSamp0508

    ''' <summary>
    ''' Connection shared by the whole program. The form's blnOpen replaces it after disposing any
    ''' previous one, and blnInsertData runs its commands on it.
    ''' </summary>
    Public p_oraConn As OracleConnection

End Module
