namespace Talratra.Units {
    
    
    public enum EnumUnitClass {
        
        Length = 0,
        
        Degree = 1,
    }
}
