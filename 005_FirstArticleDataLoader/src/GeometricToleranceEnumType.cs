namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public", IsNullable=false)]
    public enum GeometricToleranceEnumType {
        
        /// <remarks/>
        Angularity,
        
        /// <remarks/>
        CircularRunout,
        
        /// <remarks/>
        Circularity,
        
        /// <remarks/>
        Concentricity,
        
        /// <remarks/>
        Cylindricity,
        
        /// <remarks/>
        Flatness,
        
        /// <remarks/>
        Parallelism,
        
        /// <remarks/>
        Perpendicularity,
        
        /// <remarks/>
        Position,
        
        /// <remarks/>
        ProfileOfLine,
        
        /// <remarks/>
        ProfileOfSurface,
        
        /// <remarks/>
        Straightness,
        
        /// <remarks/>
        Symmetry,
        
        /// <remarks/>
        TotalRunout,
    }
}
