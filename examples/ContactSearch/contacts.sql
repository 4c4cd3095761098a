-- The booking database's Contacts table, with the columns that GetContactDB reads, and a few rows.
CREATE TABLE Contacts (
    EntryID TEXT PRIMARY KEY, CustomerID TEXT, LastName TEXT, FirstName TEXT, Gender INTEGER,
    Importance INTEGER, Title TEXT, Email1Address TEXT, HomeAddressCity TEXT, HomeAddressCountry TEXT,
    HomeAddressPostalCode TEXT, HomeAddressStreet TEXT, HomeTelephoneNumber TEXT,
    MobileTelephoneNumber TEXT, User1 TEXT, Birthday DATETIME, Body TEXT, ServiceNote TEXT,
    Company TEXT, Newsletter TEXT, NumberOfReservations INTEGER);
INSERT INTO Contacts VALUES
    ('C1', '1001', 'Huber', 'Anna', 1, 1, 'Mag.', 'anna.huber@example.at', 'Graz', 'Österreich', '8010', 'Herrengasse 3', '0316 1234', '0664 1234', '', '1980-05-17', '', '', '', 'Ja', 4),
    ('C2', '1002', 'Huber', 'Franz', 2, 1, '', 'franz.huber@example.at', 'Graz', 'Österreich', '8010', 'Herrengasse 3', '0316 1234', '', '', NULL, '', 'Allergie: Nüsse', '', 'Nein', 2),
    ('C3', '1003', 'Reisebüro Sonne', NULL, 0, 2, '', 'buchung@sonne.example', 'Linz', 'Österreich', '4020', 'Landstraße 12', '0732 5678', '', '', NULL, '', '', 'Reisebüro Sonne GmbH', 'Nein', 11),
    ('C4', '1004', 'Berger', 'Anna', 1, 1, 'Dr.', 'a.berger@example.de', 'München', 'Deutschland', '80331', 'Marienplatz 1', '', '0171 5555', '', '1975-11-02', '', '', '', 'Ja', 0);
