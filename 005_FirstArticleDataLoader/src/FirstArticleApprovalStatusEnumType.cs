namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    public enum FirstArticleApprovalStatusEnumType {
        
        /// <remarks/>
        Created,
        
        /// <remarks/>
        ConditionallyApproved,
        
        /// <remarks/>
        BuyoffCompleted,
        
        /// <remarks/>
        Submitted,
        
        /// <remarks/>
        Reset,
        
        /// <remarks/>
        ApprovedForCompletion,
        
        /// <remarks/>
        DisapprovedForCompletion,
        
        /// <remarks/>
        DisapprovedForBuyoff,
        
        /// <remarks/>
        PendingApproval,
        
        /// <remarks/>
        PendingBuyoff,
        
        /// <remarks/>
        Deltas,
        
        /// <remarks/>
        Voided,
        
        /// <remarks/>
        BuyoffCompletedSupplier,
    }
}
