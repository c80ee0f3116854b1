namespace CopperBalance.DFMReport2 {
    
    
    /// <summary>
    /// The report data: one table, DataTable1, with a row per error. Form1 fills the columns by
    /// position: 0 the error text, 1 and 2 the two image paths ("file:..."), 3 a further text, 4 the
    /// row number, 5 and 6 the two net-compare layer texts.
    /// </summary>
    [global::System.Serializable()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    [global::System.ComponentModel.ToolboxItem(true)]
    [global::System.Xml.Serialization.XmlRootAttribute("DataSetDFM")]
    public partial class DataSetDFM : global::System.Data.DataSet {
        
        private global::System.Data.DataTable tableDataTable1;
        
        public DataSetDFM() {
            this.BeginInit();
            this.DataSetName = "DataSetDFM";
            this.tableDataTable1 = new global::System.Data.DataTable("DataTable1");
            for (int i = 1; i <= 7; i++) {
                this.tableDataTable1.Columns.Add(new global::System.Data.DataColumn("DataColumn" + i, typeof(string)));
            }
            this.Tables.Add(this.tableDataTable1);
            this.EndInit();
        }
        
        [global::System.ComponentModel.Browsable(false)]
        public global::System.Data.DataTable DataTable1 {
            get {
                return this.tableDataTable1;
            }
        }
    }
}
