// Stands in for the Windows OLE DB Jet/ACE provider (System.Data.OleDb), which Mono does not implement:
// the connection hands on to System.Data.Odbc with the MDBTools ODBC driver (Driver=MDBTools;DBQ=<file>).
// That driver has no SQLMoreResults, so Fill reads the rows through a data reader instead of DataAdapter.Fill,
// and it leaves the name's length unset when Mono's reader asks for it (GetName gives ""), so Fill takes the
// names from SQLDescribeCol on the reader's own statement.
#pragma warning disable CS0436
using System.Data.Common;
using System.Data.Odbc;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;

namespace System.Data.OleDb
{
	public class OleDbConnection
	{
		internal OdbcConnection Odbc;

		public OleDbConnection(string connectionString)
		{
			DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
			builder.ConnectionString = connectionString;
			Odbc = new OdbcConnection("Driver=MDBTools;DBQ=" + builder["Data Source"]);
		}

		public void Open()
		{
			Odbc.Open();
		}

		public void Close()
		{
			Odbc.Close();
		}
	}

	public class OleDbCommand
	{
		internal OdbcCommand Odbc;

		public OleDbCommand(string cmdText, OleDbConnection connection)
		{
			Odbc = new OdbcCommand(cmdText, connection.Odbc);
		}
	}

	public class OleDbDataAdapter
	{
		public OleDbCommand SelectCommand { get; set; }

		[DllImport("libodbc.so.2")]
		private static extern short SQLDescribeCol(IntPtr statement, ushort column, StringBuilder name, short bufferLength,
			out short nameLength, out short dataType, out UIntPtr columnSize, out short decimalDigits, out short nullable);

		public int Fill(DataSet dataSet)
		{
			using (OdbcDataReader reader = SelectCommand.Odbc.ExecuteReader())
			{
				DataTable table = dataSet.Tables.Add("Table");
				SafeHandle statement = (SafeHandle)typeof(OdbcDataReader).GetProperty("StatementHandle",
					BindingFlags.Instance | BindingFlags.NonPublic).GetValue(reader);
				for (int i = 0; i < reader.FieldCount; i++)
				{
					StringBuilder name = new StringBuilder(256);
					SQLDescribeCol(statement.DangerousGetHandle(), (ushort)(i + 1), name, (short)name.Capacity,
						out short nameLength, out short dataType, out UIntPtr columnSize, out short decimalDigits, out short nullable);
					table.Columns.Add(name.ToString(), reader.GetFieldType(i));
				}
				object[] values = new object[reader.FieldCount];
				while (reader.Read())
				{
					reader.GetValues(values);
					table.Rows.Add(values);
				}
				return table.Rows.Count;
			}
		}
	}
}
