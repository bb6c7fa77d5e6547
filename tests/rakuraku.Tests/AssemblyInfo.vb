<Assembly: NUnit.Framework.Apartment(System.Threading.ApartmentState.STA)>
<Assembly: NUnit.Framework.NonParallelizable>
