' WinForms code of Hisab runs on a single-threaded apartment, as in the program.
<Assembly: NUnit.Framework.Apartment(System.Threading.ApartmentState.STA)>
