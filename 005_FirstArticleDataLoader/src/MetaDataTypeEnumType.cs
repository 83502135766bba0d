namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public", IsNullable=false)]
    public enum MetaDataTypeEnumType {
        
        /// <remarks/>
        String,
        
        /// <remarks/>
        Boolean,
        
        /// <remarks/>
        ByteArray,
        
        /// <remarks/>
        Char,
        
        /// <remarks/>
        Decimal,
        
        /// <remarks/>
        Double,
        
        /// <remarks/>
        Float,
        
        /// <remarks/>
        SignedInt16,
        
        /// <remarks/>
        SignedInt32,
        
        /// <remarks/>
        SignedInt64,
        
        /// <remarks/>
        UnsignedInt16,
        
        /// <remarks/>
        UnsignedInt32,
        
        /// <remarks/>
        UnsignedInt64,
    }
}
