/*
 * Runs one query against an Access database file through OLE DB and writes the resulting tables,
 * with their schema, to an XML file. Generate builds a connection string for the chosen provider,
 * hands it to OLEDBQueryDataSet, and writes only when a DataSet with at least one table comes
 * back. Both methods catch every exception, record and clear it through ProjectData, and report
 * failure as false or null.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Data.OleDb;

namespace MDB2XML
{
	public class MDB2XML
	{
		public enum Provider_Type
		{
			Microsoft_ACE_OLEDB_12 = 0,
			Microsoft_Jet_OLEDB_4 = 1
		}

		public static bool Generate(string QueryString, string MDBSource, string XMLDestination, Provider_Type pProvider)
		{
			try
			{
				string connectionString = null;
				DataSet dataSet = null;
				// Any value other than Jet 4, including an undefined enum value, selects the ACE
				// 12 provider.
				if (pProvider == Provider_Type.Microsoft_Jet_OLEDB_4)
				{
					connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + MDBSource + ";Persist Security Info=False";
				}
				else
				{
					connectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + MDBSource + ";Persist Security Info=False";
				}
				dataSet = OLEDBQueryDataSet(connectionString, QueryString);
				if (dataSet == null)
				{
					return false;
				}
				// A command that returns no result set fills no table, so nothing is written and
				// the call reports failure.
				if (dataSet.Tables.Count == 0)
				{
					return false;
				}
				dataSet.WriteXml(XMLDestination, XmlWriteMode.WriteSchema);
				return true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			return false;
		}

		public static DataSet OLEDBQueryDataSet(string ConnectionString, string SQLQuery)
		{
			try
			{
				OleDbConnection oleDbConnection = new OleDbConnection(ConnectionString);
				OleDbCommand oleDbCommand = new OleDbCommand(SQLQuery, oleDbConnection);
				OleDbDataAdapter oleDbDataAdapter = new OleDbDataAdapter();
				oleDbDataAdapter.SelectCommand = oleDbCommand;
				oleDbConnection.Open();
				DataSet dataSet = new DataSet();
				// Fill adds one table per result set; because the connection is already open, Fill
				// leaves it open for the explicit Close.
				oleDbDataAdapter.Fill(dataSet);
				oleDbConnection.Close();
				return dataSet;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			return null;
		}
	}
}
