CREATE TABLE PData(PDid INTEGER PRIMARY KEY, LName TEXT, FName TEXT, Sex INTEGER, Hght TEXT, Weight TEXT, YY TEXT,
  MMidx INTEGER, DDidx INTEGER, sxolio TEXT, EyeClrIdx TEXT, HairClrIdx TEXT, DateCrt TEXT, DateUpdt TEXT, Modalities TEXT);
CREATE TABLE PVisits(VisitId INTEGER PRIMARY KEY, PersonId INTEGER, DateVst TEXT, Diagnosis TEXT, Therapy TEXT, Comments TEXT);
