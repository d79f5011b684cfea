-- The registry's database: participants, their POLST forms and the two status lookups.
-- The lookup ids equal the values of Participant.ParticipantStatus and POLSTForm.Registry_Form_Status.
CREATE TABLE participant_status (
    pstatusid integer PRIMARY KEY,
    pstatus text NOT NULL
);
INSERT INTO participant_status VALUES (1, 'Active'), (2, 'Inactive');

CREATE TABLE registry_form_status (
    rformstatusid integer PRIMARY KEY,
    rformstatus text NOT NULL
);
INSERT INTO registry_form_status VALUES (1, 'Complete'), (2, 'Incomplete');

CREATE TABLE participant (
    participantid serial PRIMARY KEY,
    registryid text,
    pstatusid integer NOT NULL REFERENCES participant_status,
    lastname text NOT NULL,
    firstname text NOT NULL,
    middlename text,
    birthdate date NOT NULL,
    ssn text,
    genderid char(1),
    address text,
    city text,
    county text,
    state text,
    zip text,
    createddate timestamp NOT NULL DEFAULT now()
);

CREATE TABLE polst_form (
    formid serial PRIMARY KEY,
    participantid integer NOT NULL REFERENCES participant,
    rformstatusid integer NOT NULL REFERENCES registry_form_status,
    signing_phys_name text,
    signing_phys_date date
);
