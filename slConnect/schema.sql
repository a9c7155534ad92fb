-- Tables that Syvoza.slConnect.dcCommunDataContext reads.
CREATE TABLE IF NOT EXISTS FournMag (
  id INT NOT NULL PRIMARY KEY,
  raison_sociale VARCHAR(100) NOT NULL,
  type INT NOT NULL
);

CREATE TABLE IF NOT EXISTS Categorie (
  id INT NOT NULL PRIMARY KEY,
  nom VARCHAR(100) NOT NULL
);
