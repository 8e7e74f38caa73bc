Imports System.Data.SqlClient

Public Class SqlTests

    <Fact>
    Public Sub SConnOpenStep1OpensTheSystemDatabaseThenTheCompany()
        PointAtStandIn()
        TitaniumGP.SConnOpen(True)
        Assert.Equal(ConnectionState.Open, TitaniumGP.sConn.State)
        Assert.Equal(ConnectionState.Open, TitaniumGP.sConnSysDB.State)
        Assert.Equal("DYNAMICS", TitaniumGP.sConn.Database)
        TitaniumGP.SConnOpen(False)
        Assert.Equal("TWO", TitaniumGP.sConn.Database)
        Assert.Equal("Fabrikam, Inc.", Scalar(TitaniumGP.sConnSysDB, "SELECT RTRIM(CMPNYNAM) FROM SY01500 WHERE INTERID = 'TWO'"))
    End Sub

    <Fact>
    Public Sub TheLoginsSystemDatabaseBatchFindsTheSeededName()
        Connect()
        Using cmd As New SqlCommand("DECLARE @DynamicsDB varchar(100), @sSQL varchar(1000)
            IF EXISTS(SELECT 1 FROM sysobjects WHERE name = 'SY00100')
                SELECT @sSQL = 'SELECT RTRIM(DBNAME) FROM SY00100'
            ELSE
                SELECT @sSQL = 'SELECT ''NONE'' '
            EXEC sp_sqlexec @sSQL", TitaniumGP.sConnSysDB)
            Assert.Equal("DYNAMICS", cmd.ExecuteScalar())
        End Using
    End Sub

End Class
