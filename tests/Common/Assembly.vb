' Forms and their message loops need a single-threaded apartment.
<Assembly: NUnit.Framework.Apartment(Threading.ApartmentState.STA)>
