-- Cross Visit Entry: the tables the page reads and writes.
CREATE TABLE users (
    user_code text PRIMARY KEY,
    user_name text NOT NULL
);

CREATE TABLE doctors (
    do_code text PRIMARY KEY,
    do_name text NOT NULL
);

CREATE TABLE patients (
    pt_no   text PRIMARY KEY,
    pt_name text NOT NULL,
    gender  text NOT NULL,
    dob     date NOT NULL
);

CREATE TABLE admissions (
    ip_no           text PRIMARY KEY,
    pt_no           text NOT NULL REFERENCES patients,
    admission_date  timestamp NOT NULL,
    do_code         text NOT NULL REFERENCES doctors,
    nursing_station text NOT NULL,
    bed_number      text NOT NULL,
    room_type       text NOT NULL,
    room_desc       text
);

-- status: P pending, C cancelled, O completed; ipop: I or O once the visit is referred, else empty.
CREATE TABLE cross_visits (
    req_no     serial PRIMARY KEY,
    ip_no      text NOT NULL REFERENCES admissions,
    pt_no      text NOT NULL REFERENCES patients,
    do_code    text NOT NULL REFERENCES doctors,
    visit_code text NOT NULL,
    visit_date date NOT NULL,
    reason     text NOT NULL DEFAULT '',
    status     char(1) NOT NULL DEFAULT 'P',
    ipop       text NOT NULL DEFAULT '',
    user_code  text REFERENCES users,
    ho_code    text
);
