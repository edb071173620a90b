// Stand-in for System.Data.OleDb.OleDbParameter, compiled into CommonUtil off Windows: a
// positional value for a '?' marker, filled from SourceColumn by DbDataAdapter.Update.
using System.Data.Common;

namespace System.Data.OleDb
{
    public class OleDbParameter : DbParameter
    {
        public override DbType DbType { get; set; }
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; }
        public override string ParameterName { get; set; }
        public override int Size { get; set; }
        public override string SourceColumn { get; set; }
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
        public override object Value { get; set; }

        public override void ResetDbType()
        {
        }
    }
}
