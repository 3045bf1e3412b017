using System;
using System.Data;
using ClosedXML.Excel;

namespace MerchantBLLWinForm
{
    /// <summary>Writes a DataTable, or each table of a DataSet as its own sheet, to an .xlsx file.</summary>
    public class Exporta_dt_to_excel
    {
        /// <summary>True when the file was written; false on any error (the callers show their own message).</summary>
        public bool GeneraExcel(DataTable dt, string path)
        {
            DataSet ds = new DataSet();
            ds.Tables.Add(dt.Copy());
            return GeneraExcel(ds, path);
        }

        public bool GeneraExcel(DataSet ds, string path)
        {
            try
            {
                using (XLWorkbook wb = new XLWorkbook())
                {
                    for (int i = 0; i < ds.Tables.Count; i++)
                    {
                        // Sheet names must be unique and at most 31 characters.
                        string nombre = ds.Tables[i].TableName;
                        if (string.IsNullOrEmpty(nombre) || nombre.Length > 31 || wb.Worksheets.Contains(nombre)) nombre = "Hoja" + (i + 1);
                        wb.Worksheets.Add(ds.Tables[i], nombre);
                    }
                    wb.SaveAs(path);
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
