namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    public enum FirstArticleSignatureEnumType {
        
        /// <remarks/>
        Form_1_Field_19,
        
        /// <remarks/>
        Form_1_Field_21,
        
        /// <remarks/>
        Form_1_Field_23,
        
        /// <remarks/>
        Form_2_Field_14,
        
        /// <remarks/>
        Form_3_Field_12,
    }
}
