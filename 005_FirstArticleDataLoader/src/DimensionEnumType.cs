namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public", IsNullable=false)]
    public enum DimensionEnumType {
        
        /// <remarks/>
        AngleDimension,
        
        /// <remarks/>
        LinearDimension,
        
        /// <remarks/>
        Diameter,
        
        /// <remarks/>
        Radius,
        
        /// <remarks/>
        BendRadius,
        
        /// <remarks/>
        EdgeRadius,
        
        /// <remarks/>
        ChamferSize,
        
        /// <remarks/>
        ChamferAngle,
        
        /// <remarks/>
        CounterBoreDepth,
        
        /// <remarks/>
        CounterBoreDiameter,
        
        /// <remarks/>
        CounterSinkAngle,
        
        /// <remarks/>
        CounterSinkDepth,
        
        /// <remarks/>
        CounterSinkDiameter,
        
        /// <remarks/>
        Depth,
        
        /// <remarks/>
        Thickness,
        
        /// <remarks/>
        Basic,
    }
}
