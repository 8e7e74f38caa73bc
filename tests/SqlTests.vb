Imports System.Data.SqlClient

Public Class SqlTests

    <Fact>
    Public Sub SConnOpenStep1OpensTheSystemDatabaseThenTheCompany()
        PointAtStandIn()
        TitaniumGP.sConn.Close()
        ' SConnOpen(True) opens the system connection and leaves sConn on the DYNAMICS database;
        ' SConnOpen(False) then moves sConn to the company database TWO.
        TitaniumGP.SConnOpen(True)
        Assert.Equal(ConnectionState.Open, TitaniumGP.sConn.State)
        Assert.Equal(ConnectionState.Open, TitaniumGP.sConnSysDB.State)
        Assert.Equal("DYNAMICS", TitaniumGP.sConn.Database)
        TitaniumGP.SConnOpen(False)
        Assert.Equal("TWO", TitaniumGP.sConn.Database)
        Assert.Equal("Fabrikam, Inc.", Scalar(TitaniumGP.sConnSysDB, "SELECT RTRIM(CMPNYNAM) FROM SY01500 WHERE INTERID = 'TWO'"))
    End Sub

End Class
