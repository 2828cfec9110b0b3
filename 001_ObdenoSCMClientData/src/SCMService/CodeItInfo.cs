namespace Obdeno.SCMClient.Data.SCMService {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3082")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://tempuri.org/")]
    public partial class CodeItInfo : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string clientNameField;
        
        private string startDateField;
        
        private string endDateField;
        
        private string managersNameField;
        
        private string managersEmailField;
        
        private string exportedField;
        
        private string gstStartDate1Field;
        
        private string gstStartDate2Field;
        
        private string gstStartDate3Field;
        
        private string gstStartDate4Field;
        
        private string gstStartDate5Field;
        
        private string accountColumnVisibleField;
        
        private string quantityColumnVisibleField;
        
        private string payeeColumnVisibleField;
        
        private string gstColumnVisibleField;
        
        private string taxInvoiceColumnVisibleField;
        
        private string clientCodeField;
        
        private string countryField;
        
        private string allowUpiEntryField;

        private string fileSequenceField;
        
        private int webSpaceIDField;
        
        private string bkxField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string ClientName {
            get {
                return this.clientNameField;
            }
            set {
                this.clientNameField = value;
                this.RaisePropertyChanged("ClientName");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=1)]
        public string StartDate {
            get {
                return this.startDateField;
            }
            set {
                this.startDateField = value;
                this.RaisePropertyChanged("StartDate");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=2)]
        public string EndDate {
            get {
                return this.endDateField;
            }
            set {
                this.endDateField = value;
                this.RaisePropertyChanged("EndDate");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=3)]
        public string ManagersName {
            get {
                return this.managersNameField;
            }
            set {
                this.managersNameField = value;
                this.RaisePropertyChanged("ManagersName");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=4)]
        public string ManagersEmail {
            get {
                return this.managersEmailField;
            }
            set {
                this.managersEmailField = value;
                this.RaisePropertyChanged("ManagersEmail");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=5)]
        public string Exported {
            get {
                return this.exportedField;
            }
            set {
                this.exportedField = value;
                this.RaisePropertyChanged("Exported");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=6)]
        public string GstStartDate1 {
            get {
                return this.gstStartDate1Field;
            }
            set {
                this.gstStartDate1Field = value;
                this.RaisePropertyChanged("GstStartDate1");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=7)]
        public string GstStartDate2 {
            get {
                return this.gstStartDate2Field;
            }
            set {
                this.gstStartDate2Field = value;
                this.RaisePropertyChanged("GstStartDate2");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=8)]
        public string GstStartDate3 {
            get {
                return this.gstStartDate3Field;
            }
            set {
                this.gstStartDate3Field = value;
                this.RaisePropertyChanged("GstStartDate3");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=9)]
        public string GstStartDate4 {
            get {
                return this.gstStartDate4Field;
            }
            set {
                this.gstStartDate4Field = value;
                this.RaisePropertyChanged("GstStartDate4");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=10)]
        public string GstStartDate5 {
            get {
                return this.gstStartDate5Field;
            }
            set {
                this.gstStartDate5Field = value;
                this.RaisePropertyChanged("GstStartDate5");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=11)]
        public string AccountColumnVisible {
            get {
                return this.accountColumnVisibleField;
            }
            set {
                this.accountColumnVisibleField = value;
                this.RaisePropertyChanged("AccountColumnVisible");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=12)]
        public string QuantityColumnVisible {
            get {
                return this.quantityColumnVisibleField;
            }
            set {
                this.quantityColumnVisibleField = value;
                this.RaisePropertyChanged("QuantityColumnVisible");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=13)]
        public string PayeeColumnVisible {
            get {
                return this.payeeColumnVisibleField;
            }
            set {
                this.payeeColumnVisibleField = value;
                this.RaisePropertyChanged("PayeeColumnVisible");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=14)]
        public string GstColumnVisible {
            get {
                return this.gstColumnVisibleField;
            }
            set {
                this.gstColumnVisibleField = value;
                this.RaisePropertyChanged("GstColumnVisible");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=15)]
        public string TaxInvoiceColumnVisible {
            get {
                return this.taxInvoiceColumnVisibleField;
            }
            set {
                this.taxInvoiceColumnVisibleField = value;
                this.RaisePropertyChanged("TaxInvoiceColumnVisible");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=16)]
        public string ClientCode {
            get {
                return this.clientCodeField;
            }
            set {
                this.clientCodeField = value;
                this.RaisePropertyChanged("ClientCode");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=17)]
        public string Country {
            get {
                return this.countryField;
            }
            set {
                this.countryField = value;
                this.RaisePropertyChanged("Country");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=18)]
        public string AllowUpiEntry {
            get {
                return this.allowUpiEntryField;
            }
            set {
                this.allowUpiEntryField = value;
                this.RaisePropertyChanged("AllowUpiEntry");
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order = 19)]
        public string FileSequence {
            get {
                return this.fileSequenceField;
            }
            set {
                this.fileSequenceField = value;
                this.RaisePropertyChanged("FileSequence");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=20)]
        public int WebSpaceID {
            get {
                return this.webSpaceIDField;
            }
            set {
                this.webSpaceIDField = value;
                this.RaisePropertyChanged("WebSpaceID");
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Order=21)]
        public string Bkx {
            get {
                return this.bkxField;
            }
            set {
                this.bkxField = value;
                this.RaisePropertyChanged("Bkx");
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
