namespace org.mpxj
{
  [IKVM.Attributes.Signature("Lorg/mpxj/AbstractFieldContainer<Lorg/mpxj/Resource;>;Ljava/lang/Comparable<Lorg/mpxj/Resource;>;Lorg/mpxj/ProjectEntityWithID;Lorg/mpxj/ChildResourceContainer;")]
  [IKVM.Attributes.Implements(new string[] { "java.lang.Comparable", "org.mpxj.ProjectEntityWithID", "org.mpxj.ChildResourceContainer" })]
  public sealed partial class Resource : AbstractFieldContainer, java.lang.Comparable, ProjectEntityWithID, ProjectEntityWithMutableUniqueID, ProjectEntityWithUniqueID, ChildResourceContainer
  {
  }
}
