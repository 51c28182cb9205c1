' Brings the VehicleScheme table to its expected columns on MainCon and seeds three default
' schemes. It shows the database and table names on the form, sends a create statement and one
' Alter per column through SKCREATE1, then checks each seed code through SKDATA before inserting.
Imports System.Data.SqlClient

Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Imports Microsoft.SqlServer.dts
Imports Microsoft.SqlServer
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub VehicleScheme()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        ' Refresh repaints the labels at once, so they show while the statements below run.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "VehicleScheme"
        LblTableName.Refresh()
        Me.Refresh()
        ' The table starts with only the identity column Rno, numbered from 1 by 1.
        SKCREATE1("create table " & "VehicleScheme" & " " & "(Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add SchemeName varchar(50)", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add SchemeCode int", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add Active char(1)", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add SchemeOrder int", MainCon)
        SKCREATE1("Alter table " & "VehicleScheme" & " " & "Add ProjectCode int", MainCon)

        ' A seed row is inserted only when no row has its SchemeCode, so rerunning adds no
        ' duplicates.
        Rs = SKDATA("Select * from VehicleScheme where SchemeCode=1", MainCon)
        If Not Rs.Read Then
            SKCREATE1("Insert into VehicleScheme (SchemeName,SchemeCode,Active,ProjectCode,SchemeOrder) values('HOURS',1,'Y',9,1)", MainCon)
        End If
        Rs = SKDATA("Select * from VehicleScheme where SchemeCode=2", MainCon)
        If Not Rs.Read Then
            SKCREATE1("Insert into VehicleScheme (SchemeName,SchemeCode,Active,ProjectCode,SchemeOrder) values('KILO METER',2,'Y',9,2)", MainCon)
        End If
        Rs = SKDATA("Select * from VehicleScheme where SchemeCode=3", MainCon)
        If Not Rs.Read Then
            SKCREATE1("Insert into VehicleScheme (SchemeName,SchemeCode,Active,ProjectCode,SchemeOrder) values('FIXED',3,'Y',9,3)", MainCon)
        End If
    End Sub
End Class
