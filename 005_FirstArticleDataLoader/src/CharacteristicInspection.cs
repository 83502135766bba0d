namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public", IsNullable=false)]
    public class CharacteristicInspection {
        
        private System.Nullable<MeasurementResultEnumType> _resultType;
        
        private Characteristic _characteristic;
        
        private System.Collections.Generic.List<NumericMeasurement> _numericResults;
        
        private System.Collections.Generic.List<AttributeMeasurement> _attributeResults;
        
        private System.Collections.Generic.List<LocationMeasurement> _locationResults;
        
        private System.Collections.Generic.List<IndicatorMeasurement> _indicatorResults;
        
        public CharacteristicInspection() {
            this._indicatorResults = new System.Collections.Generic.List<IndicatorMeasurement>();
            this._locationResults = new System.Collections.Generic.List<LocationMeasurement>();
            this._attributeResults = new System.Collections.Generic.List<AttributeMeasurement>();
            this._numericResults = new System.Collections.Generic.List<NumericMeasurement>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<MeasurementResultEnumType> ResultType {
            get {
                return this._resultType;
            }
            set {
                this._resultType = value;
            }
        }
        
        public Characteristic Characteristic {
            get {
                return this._characteristic;
            }
            set {
                this._characteristic = value;
            }
        }
        
        public System.Collections.Generic.List<NumericMeasurement> NumericResults {
            get {
                return this._numericResults;
            }
            set {
                this._numericResults = value;
            }
        }
        
        public System.Collections.Generic.List<AttributeMeasurement> AttributeResults {
            get {
                return this._attributeResults;
            }
            set {
                this._attributeResults = value;
            }
        }
        
        public System.Collections.Generic.List<LocationMeasurement> LocationResults {
            get {
                return this._locationResults;
            }
            set {
                this._locationResults = value;
            }
        }
        
        public System.Collections.Generic.List<IndicatorMeasurement> IndicatorResults {
            get {
                return this._indicatorResults;
            }
            set {
                this._indicatorResults = value;
            }
        }

        private static System.Xml.Serialization.XmlSerializer serializer;

        private static System.Xml.Serialization.XmlSerializer Serializer {
            get {
                if ((serializer == null)) {
                    serializer = new System.Xml.Serialization.XmlSerializerFactory().CreateSerializer(typeof(CharacteristicInspection));
                }
                return serializer;
            }
        }
        
        public virtual string Serialize() {
            System.IO.StreamReader streamReader = null;
            System.IO.MemoryStream memoryStream = null;
            try {
                memoryStream = new System.IO.MemoryStream();
                System.Xml.XmlWriterSettings xmlWriterSettings = new System.Xml.XmlWriterSettings();
                System.Xml.XmlWriter xmlWriter = System.Xml.XmlWriter.Create(memoryStream, xmlWriterSettings);
                Serializer.Serialize(xmlWriter, this);
                memoryStream.Seek(0, System.IO.SeekOrigin.Begin);
                streamReader = new System.IO.StreamReader(memoryStream);
                return streamReader.ReadToEnd();
            }
            finally {
                if ((streamReader != null)) {
                    streamReader.Dispose();
                }
                if ((memoryStream != null)) {
                    memoryStream.Dispose();
                }
            }
        }
        
        public static bool Deserialize(string input, out CharacteristicInspection obj, out System.Exception exception) {
            exception = null;
            obj = null;
            try {
                obj = Deserialize(input);
                return true;
            }
            catch (System.Exception ex) {
                exception = ex;
                return false;
            }
        }
        
        public static bool Deserialize(string input, out CharacteristicInspection obj) {
            System.Exception exception = null;
            return Deserialize(input, out obj, out exception);
        }
        
        public static CharacteristicInspection Deserialize(string input) {
            System.IO.StringReader stringReader = null;
            try {
                stringReader = new System.IO.StringReader(input);
                return ((CharacteristicInspection)(Serializer.Deserialize(System.Xml.XmlReader.Create(stringReader))));
            }
            finally {
                if ((stringReader != null)) {
                    stringReader.Dispose();
                }
            }
        }
        
        public static CharacteristicInspection Deserialize(System.IO.Stream s) {
            return ((CharacteristicInspection)(Serializer.Deserialize(s)));
        }
        
        public virtual bool SaveToFile(string fileName, out System.Exception exception) {
            exception = null;
            try {
                this.SaveToFile(fileName);
                return true;
            }
            catch (System.Exception ex) {
                exception = ex;
                return false;
            }
        }
        
        public virtual void SaveToFile(string fileName) {
            System.IO.StreamWriter streamWriter = null;
            try {
                string xmlString = this.Serialize();
                System.IO.FileInfo xmlFile = new System.IO.FileInfo(fileName);
                streamWriter = xmlFile.CreateText();
                streamWriter.WriteLine(xmlString);
                streamWriter.Close();
            }
            finally {
                if ((streamWriter != null)) {
                    streamWriter.Dispose();
                }
            }
        }
        
        public static bool LoadFromFile(string fileName, out CharacteristicInspection obj, out System.Exception exception) {
            exception = null;
            obj = null;
            try {
                obj = LoadFromFile(fileName);
                return true;
            }
            catch (System.Exception ex) {
                exception = ex;
                return false;
            }
        }
        
        public static bool LoadFromFile(string fileName, out CharacteristicInspection obj) {
            System.Exception exception = null;
            return LoadFromFile(fileName, out obj, out exception);
        }
        
        public static CharacteristicInspection LoadFromFile(string fileName) {
            System.IO.FileStream file = null;
            System.IO.StreamReader sr = null;
            try {
                file = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
                sr = new System.IO.StreamReader(file);
                string xmlString = sr.ReadToEnd();
                sr.Close();
                file.Close();
                return Deserialize(xmlString);
            }
            finally {
                if ((file != null)) {
                    file.Dispose();
                }
                if ((sr != null)) {
                    sr.Dispose();
                }
            }
        }
    }
}
